' Stand-in for Redemption, the RDO library of Outlook (a host program's COM library). CreateObject
' finds RDOSession by its ProgId. A message is read from its .msg file with MsgReader and saved as
' MHTML: the HTML body (or the plain text) under a header block, with its inline pictures, and with
' the pictures it links on the web when DownloadPictures is set.
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports MsgReader.Outlook

Namespace Redemption

    Public Enum rdoSaveAsType
        olTXT = 0
        olRTF = 1
        olMSG = 3
        olHTML = 5
        olMHTML = 10
    End Enum

    <ComVisible(True), ProgId("Redemption.RDOSession")>
    Public Class RDOSession
        Public Function GetMessageFromMsgFile(msgFile As String) As RDOMail
            Return New RDOMail(msgFile)
        End Function
    End Class

    Public Class RDOMail
        Private ReadOnly msgFile As String

        Public Property DownloadPictures As Boolean

        ''' <summary>
        ''' Reads the message once, so that a file that is not a message fails here.
        ''' </summary>
        Friend Sub New(msgFile As String)
            Me.msgFile = msgFile
            Using New Storage.Message(msgFile, FileAccess.Read)
            End Using
        End Sub

        Public Sub SaveAs(path As String, type As rdoSaveAsType)
            If type <> rdoSaveAsType.olMHTML Then Throw New NotSupportedException("Not part of the stand-in: only MHTML is saved.")
            Dim parts As New List(Of String())
            Dim html As String
            Using msg As New Storage.Message(msgFile, FileAccess.Read)
                Dim header As String = "<p>" &
                    HeaderLine("From", msg.GetEmailSender(False, False)) &
                    HeaderLine("Sent", If(msg.SentOn.HasValue, msg.SentOn.Value.ToString("f"), Nothing)) &
                    HeaderLine("To", msg.GetEmailRecipients(RecipientType.To, False, False)) &
                    HeaderLine("Cc", msg.GetEmailRecipients(RecipientType.Cc, False, False)) &
                    HeaderLine("Subject", msg.Subject) & "</p><hr>"
                html = msg.BodyHtml
                If String.IsNullOrEmpty(html) Then html = "<html><body><pre>" & WebUtility.HtmlEncode(If(msg.BodyText, "")) & "</pre></body></html>"
                Dim body As Match = Regex.Match(html, "<body\b[^>]*>", RegexOptions.IgnoreCase)
                html = If(body.Success, html.Insert(body.Index + body.Length, header), header & html)
                For Each attachment In msg.Attachments.OfType(Of Storage.Attachment)()
                    If Not String.IsNullOrEmpty(attachment.ContentId) Then
                        parts.Add({attachment.ContentId, If(attachment.MimeType, "application/octet-stream"), attachment.FileName, Convert.ToBase64String(attachment.Data)})
                    End If
                Next
            End Using
            If DownloadPictures Then html = EmbedWebPictures(html, parts)
            Dim boundary As String = "----=_NextPart_" & Guid.NewGuid().ToString("N")
            Dim mime As New StringBuilder()
            Lines(mime, "MIME-Version: 1.0", "Content-Type: multipart/related; type=""text/html""; boundary=""" & boundary & """", "",
                  "--" & boundary, "Content-Type: text/html; charset=""utf-8""", "Content-Transfer-Encoding: base64", "",
                  Convert.ToBase64String(Encoding.UTF8.GetBytes(html), Base64FormattingOptions.InsertLineBreaks))
            For Each part As String() In parts
                Lines(mime, "--" & boundary, "Content-Type: " & part(1) & If(String.IsNullOrEmpty(part(2)), "", "; name=""" & part(2) & """"),
                      "Content-Transfer-Encoding: base64", "Content-ID: <" & part(0).Trim("<"c, ">"c) & ">", "",
                      Convert.ToBase64String(Convert.FromBase64String(part(3)), Base64FormattingOptions.InsertLineBreaks))
            Next
            Lines(mime, "--" & boundary & "--")
            IO.File.WriteAllText(path, mime.ToString(), New UTF8Encoding(False))
        End Sub

        ''' <summary>
        ''' MIME lines end with CR LF.
        ''' </summary>
        Private Shared Sub Lines(mime As StringBuilder, ParamArray text As String())
            For Each line As String In text
                mime.Append(line).Append(vbCrLf)
            Next
        End Sub

        Private Shared Function HeaderLine(name As String, value As String) As String
            If String.IsNullOrEmpty(value) Then Return ""
            Return "<b>" & name & ":</b> " & WebUtility.HtmlEncode(value) & "<br>"
        End Function

        ''' <summary>
        ''' Fetches each picture that the HTML links on the web and points the link at its part;
        ''' a picture that cannot be fetched keeps its link.
        ''' </summary>
        Private Shared Function EmbedWebPictures(html As String, parts As List(Of String())) As String
            Return Regex.Replace(html, "(<img\b[^>]*\ssrc\s*=\s*[""'])(https?://[^""']+)", Function(m As Match)
                Try
                    Using web As New WebClient()
                        Dim data As Byte() = web.DownloadData(WebUtility.HtmlDecode(m.Groups(2).Value))
                        Dim id As String = "web" & parts.Count & "@standin"
                        parts.Add({id, If(web.ResponseHeaders("Content-Type"), "application/octet-stream"), Nothing, Convert.ToBase64String(data)})
                        Return m.Groups(1).Value & "cid:" & id
                    End Using
                Catch ex As Exception
                    Return m.Value
                End Try
            End Function, RegexOptions.IgnoreCase)
        End Function
    End Class

End Namespace
