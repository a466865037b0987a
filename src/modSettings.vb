' Reads and writes application settings kept in Settings.xml under MySettingsFolder, and loads or
' saves lists of string arrays as XML files in the same folder. Every settings call builds a fresh
' XmlClass aimed at that file with root "Main", so nothing is held between calls apart from the
' files themselves. GetAppSetting and SetAppSetting HTML-decode and encode their values under the
' "Globals" section, while GetXmlFileValue and SetXmlFileValue pass values through unchanged. Most
' functions catch exceptions and signal failure through a False, default or empty return instead
' of throwing.
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports System.Xml.Serialization

Imports System.Net

Module modSettings
    Public Function CreateDefaultXmlFile(Optional NewFile As Boolean = False) As Boolean
        Dim X As Boolean = False

        Try
            Dim XmlC As New XmlClass
            XmlC.Filename = MySettingsFolder & "\Settings.xml"
            ' File.Delete raises no error when the file is absent, so NewFile can be True even
            ' when no settings file exists yet.
            If NewFile Then File.Delete(XmlC.Filename)
            XmlC.Root = "Main"
            XmlC.WriteString("Tabs", "CaseDescription", "")
            XmlC = Nothing
            X = True
        Catch ex As Exception
            Console.WriteLine()
        End Try
        Return X
    End Function
    Public Function DefaultXmlFileExists() As Boolean
        Dim X As Boolean = False
        Try
            Dim Filename As String = MySettingsFolder & "\Settings.xml"
            If File.Exists(Filename) Then X = True
        Catch ex As Exception
            Console.WriteLine()
        End Try

        Return X
    End Function


    'Read data from app settings file.
    Public Function GetAppSetting(ByVal Name As String, Optional DefaultValue As Object = Nothing) As Object
        Dim X As Object = Nothing

        Try
            Dim XmlC As New XmlClass
            Dim Filename As String = MySettingsFolder & "\Settings.xml"
            XmlC.Filename = Filename
            XmlC.Root = "Main"
            ' The default is passed to ReadString as a string, and the result is HTML-decoded to
            ' undo the encoding that SetAppSetting applies.
            X = WebUtility.HtmlDecode(XmlC.ReadString("Globals", Name, CStr(DefaultValue)))
            ' An empty result falls back to DefaultValue only when that default is itself
            ' non-empty; with Nothing as the default, an empty or Nothing result is returned as it
            ' is.
            If String.IsNullOrEmpty(X) Then
                If Not String.IsNullOrEmpty(DefaultValue) Then X = DefaultValue
            End If
            XmlC = Nothing
        Catch ex As Exception
            Console.WriteLine()
            ' Any exception while reading yields DefaultValue as passed in, without the string
            ' conversion used above.
            X = DefaultValue
        End Try

        Return X
    End Function
    'Save data to app settings file.
    Public Function SetAppSetting(ByVal Name As String, ByVal Value As String) As Boolean
        Dim X As Boolean = False
        Try
            Dim XmlC As New XmlClass
            XmlC.Filename = MySettingsFolder & "\Settings.xml"
            XmlC.Root = "Main"
            ' A new file is seeded with an empty Comments/CaseLines entry before the Globals value
            ' is written.
            If Not File.Exists(XmlC.Filename) Then
                XmlC.Root = "Main"
                XmlC.WriteString("Comments", "CaseLines", "")
            End If
            ' Values are HTML-encoded on write, so "a<b" is stored as "a&lt;b" and GetAppSetting
            ' decodes it back; any exception is swallowed and shows only as a False return.
            XmlC.WriteString("Globals", Name, WebUtility.HtmlEncode(Value))
            XmlC = Nothing
            X = True
        Catch ex As Exception

        End Try

        Return X
    End Function

    ''' <summary>
    ''' Reads a value of Settings.xml as it is stored, without the decoding of GetAppSetting.
    ''' </summary>
    Public Function GetXmlFileValue(section As String, key As String, Optional defaultValue As String = "") As String
        ' Unlike GetAppSetting, this catches no exception, so any error raised by XmlClass reaches
        ' the caller.
        Dim XmlC As New XmlClass
        XmlC.Filename = MySettingsFolder & "\Settings.xml"
        XmlC.Root = "Main"
        Return XmlC.ReadString(section, key, defaultValue)
    End Function

    Public Sub SetXmlFileValue(section As String, key As String, value As String)
        ' The value is written without HTML encoding, so values meant to be read through
        ' GetAppSetting should be written through SetAppSetting instead.
        Dim XmlC As New XmlClass
        XmlC.Filename = MySettingsFolder & "\Settings.xml"
        XmlC.Root = "Main"
        XmlC.WriteString(section, key, value)
    End Sub

    Public Function LoadListOfStringFromXML(xmlFileName As String, Optional ByVal createDefault As Boolean = False) As List(Of String())
        Dim xSets As List(Of String()) = New List(Of String())
        Try
            Dim FilePath As String = $"{MySettingsFolder}\{xmlFileName}"
            ' A missing file gives an empty list, which is first saved as an empty XML list when
            ' createDefault is True; a file whose contents deserialize to Nothing also gives an
            ' empty list.
            If File.Exists(FilePath) Then
                Dim oFile As StreamReader = New StreamReader(FilePath)
                Dim data As String = oFile.ReadToEnd()
                oFile.Close()
                oFile.Dispose()
                Dim actionSettings As List(Of String()) = CType(StringExtensions.DeSerializeFromXML(data, GetType(List(Of String()))), List(Of String()))

                If (actionSettings Is Nothing) Then xSets = New List(Of String())() Else xSets = actionSettings
            ElseIf createDefault = True Then
                SaveListOfStringToXML(xmlFileName, xSets)
            End If
        Catch excep As Exception
            Console.WriteLine()
        End Try

        Return xSets
    End Function

    Public Function SaveListOfStringToXML(xmlFileName As String, losTheListOfString As List(Of String())) As Boolean
        Dim X As Boolean = False
        Try
            Dim FilePath As String = $"{MySettingsFolder}\{xmlFileName}"
            ' The whole list is serialized to one string and written to the same MySettingsFolder
            ' path that LoadListOfStringFromXML reads; a False return means serializing or writing
            ' threw.
            Dim data As String = StringExtensions.SerializeToXML(losTheListOfString)
            StringExtensions.SaveTextToFile(data, FilePath)
            X = True

        Catch excep As Exception
            Console.WriteLine()
        End Try
        Return X
    End Function
End Module
