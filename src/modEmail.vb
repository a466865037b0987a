Imports System.Text.RegularExpressions

Module modEmail
    ''' <summary>
    ''' Saves an e-mail message (.eml, MIME with an HTML body) as a PDF document.
    ''' </summary>
    Public Function ConvertEml(inputFileName As String, outputFileName As String) As Boolean
        Try
            Dim lo As New Aspose.Words.LoadOptions()
            lo.LoadFormat = Aspose.Words.LoadFormat.Mhtml
            Dim doc As New Aspose.Words.Document(inputFileName, lo)
            doc.Save(outputFileName, Aspose.Words.SaveFormat.Pdf)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The e-mail addresses in the text, each once, in the order they first appear.
    ''' </summary>
    Public Function getEmailsFromString(text As String) As List(Of String)
        Return Regex.Matches(If(text, ""), "[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}").Cast(Of Match).Select(Function(m) m.Value).Distinct(StringComparer.OrdinalIgnoreCase).ToList()
    End Function
End Module
