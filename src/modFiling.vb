' Downloads a courts-and-registrars list from a fixed web address into Courts.xml in the app data
' folder, and reads that same local file back as a list of string arrays. The download returns the
' saved path, or Nothing after showing a message on failure. The load never throws: a missing
' file, any error or a Nothing result all give an empty list.
Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Xml.XPath

Module modFiling

    Public cFilingSiteURL As String = Nothing
    Public cFilingListName As String = Nothing
    Public cFilingEmailAddress As String = Nothing
    Public cFilingPassword As String = Nothing

    Private myCourtsURL As String = "https://updates.example/updates/Courts.xml"

    Public Function DownloadCourtsSettings() As String
        Dim myFilePath As String = Nothing
        Try
            Dim myLocalSettings As String = MyAppDataFolder & "\Courts.xml"
            Using myClient As New WebClient()
                myClient.DownloadFile(New Uri(myCourtsURL), myLocalSettings)
            End Using
            ' Set only after DownloadFile returns without error, so callers can test the result
            ' for Nothing.
            myFilePath = myLocalSettings
        Catch ex As Exception
            myFilePath = Nothing
            ' Puts the first open form's cursor back to the default before the message box
            ' appears.
            Application.OpenForms(0).Cursor = Cursors.Default
            MsgBox(ex.Message & vbCrLf & vbCrLf & "Failed to download the cFiling Portal Courts and Registrars.", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
        End Try
        Return myFilePath
    End Function

    Public Function LoadCourtsSettings() As List(Of String())
        Dim mySettings As New List(Of String())
        Try
            Dim myLocalSettings As String = MyAppDataFolder & "\Courts.xml"
            If File.Exists(myLocalSettings) Then
                Dim myReader As New StreamReader(myLocalSettings)
                Dim myXML As String = myReader.ReadToEnd
                myReader.Close()
                myReader.Dispose()
                mySettings = myXML.DeSerializeFromXML(GetType(List(Of String())))
                ' Covers the deserializer returning Nothing, so callers never receive a null list.
                If mySettings Is Nothing Then mySettings = New List(Of String())
            End If
        Catch ex As Exception
            mySettings = New List(Of String())
        End Try
        Return mySettings
    End Function

End Module
