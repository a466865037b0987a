Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Xml.Serialization

Public Module StringExtensions
    ''' <summary>
    ''' The serializer is built from the runtime type of obj, and the StringWriter makes the XML
    ''' declaration name UTF-16.
    ''' </summary>
    Public Function SerializeToXML(obj As Object) As String
        Using writer As New StringWriter()
            Dim serializer As New XmlSerializer(obj.GetType())
            serializer.Serialize(writer, obj)
            Return writer.ToString()
        End Using
    End Function

    <Extension()>
    Public Function DeSerializeFromXML(xml As String, type As Type) As Object
        ' The type must match the one that was serialized; the result comes back as Object for the
        ' caller to cast.
        Using reader As New StringReader(xml)
            Dim serializer As New XmlSerializer(type)
            Return serializer.Deserialize(reader)
        End Using
    End Function

    ''' <summary>
    ''' Creates the folder when it is missing.
    ''' </summary>
    Public Sub SaveTextToFile(text As String, filePath As String)
        CreateFolder(Path.GetDirectoryName(filePath))
        ' An existing file is overwritten.
        File.WriteAllText(filePath, text)
    End Sub
End Module
