Imports System.IO
Imports System.Xml.Linq

''' <summary>
''' A settings file: under the root element, one element per section holding one element per key.
''' </summary>
Public Class XmlClass
    Public Property Filename As String
    Public Property Root As String = "Main"

    Public Function ReadString(section As String, key As String, Optional defaultValue As String = "") As String
        If Not File.Exists(Filename) Then Return defaultValue
        Dim value As XElement = XDocument.Load(Filename).Root.Element(section)?.Element(key)
        Return If(value Is Nothing, defaultValue, value.Value)
    End Function

    ''' <summary>
    ''' Creates the folder and the file when they are missing.
    ''' </summary>
    Public Sub WriteString(section As String, key As String, value As String)
        Dim doc As XDocument
        If File.Exists(Filename) Then
            doc = XDocument.Load(Filename)
        Else
            CreateFolder(Path.GetDirectoryName(Filename))
            doc = New XDocument(New XElement(Root))
        End If
        Dim sectionElement As XElement = doc.Root.Element(section)
        If sectionElement Is Nothing Then
            sectionElement = New XElement(section)
            doc.Root.Add(sectionElement)
        End If
        sectionElement.SetElementValue(key, If(value, ""))
        doc.Save(Filename)
    End Sub
End Class
