Imports System.Drawing.Imaging
Imports PdfSharp.Pdf

''' <summary>
''' PRO jobs: Word, RTF, image and Outlook documents become PDF pages, behind the licence check
''' (OpenPro).
''' </summary>
Public Class ProDocumentTests
    Private ReadOnly docs As String = TestFolder("pro")

    Public Sub New()
        Fresh()
    End Sub

    ''' <summary>
    ''' "\page " joins the strings, so each string becomes its own page. Passing two strings gives a
    ''' two-page RTF.
    ''' </summary>
    Private Function MakeRtf(name As String, ParamArray pages As String()) As String
        Dim filePath As String = docs & "/" & name
        File.WriteAllText(filePath, "{\rtf1\ansi\deff0{\fonttbl{\f0 Times New Roman;}}\f0\fs24 " & String.Join("\page ", pages) & "\par}")
        Return filePath
    End Function

    ''' <summary>
    ''' A .docx written by LibreOffice from an RTF document.
    ''' </summary>
    Private Function MakeDocx(name As String, ParamArray pages As String()) As String
        ' LibreOffice runs headless with its own user profile under /tmp and converts the RTF into
        ' a .docx in the same folder. The returned path assumes that output keeps the RTF's base
        ' name.
        Dim rtf As String = MakeRtf(Path.GetFileNameWithoutExtension(name) & ".rtf", pages)
        Dim info As New ProcessStartInfo("soffice", "-env:UserInstallation=file:///tmp/mylistview-tests-lo --headless --convert-to docx --outdir """ & docs & """ """ & rtf & """")
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Using p As Process = Process.Start(info)
            ' Standard output is read to the end before WaitForExit, which avoids a deadlock if
            ' the redirected pipe fills up.
            p.StandardOutput.ReadToEnd()
            p.WaitForExit()
        End Using
        ' The intermediate RTF is deleted so that only the .docx is left in the folder.
        File.Delete(rtf)
        Return docs & "/" & name
    End Function

    Private Function MakeImage(name As String, format As ImageFormat) As String
        ' This makes a 300 × 200 bitmap with a gold ellipse on blue, saved in the format asked
        ' for.
        Using picture As New Bitmap(300, 200)
            Using g As Graphics = Graphics.FromImage(picture)
                g.Clear(Color.SteelBlue)
                g.FillEllipse(Brushes.Gold, 50, 50, 200, 100)
            End Using
            picture.Save(docs & "/" & name, format)
        End Using
        Return docs & "/" & name
    End Function

    Private Function MakeMsg(name As String, subject As String) As String
        Dim picture As String = MakeImage("logo.png", ImageFormat.Png)
        Using mail As New MsgKit.Email(New MsgKit.Sender("sender@example.com", "Sender"), subject, False, False, False)
            mail.Recipients.AddTo("reader@example.com", "Reader", MsgKit.Enums.AddressType.Smtp, MsgKit.Enums.MapiObjectType.MAPI_MAILUSER, MsgKit.Enums.RecipientRowDisplayType.MessagingUser)
            mail.BodyText = "Please find the bundle attached."
            ' The HTML body shows the attachment through "cid:logo1", which matches the content id
            ' given to Attachments.Add. Its table is 2000 wide, more than a page, yet the test
            ' below expects the first PDF page to be 595 points, A4 width.
            mail.BodyHtml = "<html><body><p>Please find the bundle attached.</p><img src=""cid:logo1""><table width=""2000""><tr><td>wide</td></tr></table></body></html>"
            mail.Attachments.Add(picture, -1, True, "logo1")
            mail.Save(docs & "/" & name)
        End Using
        Return docs & "/" & name
    End Function

    <Fact>
    Public Sub WordRtfAndImagesAreListedWithTheirPagesOnlyInPro()
        Dim docx As String = MakeDocx("Letter.docx", "One page letter")
        Dim rtf As String = MakeRtf("02 Notes.rtf", "First page", "Second page")
        Dim png As String = MakeImage("Plan.png", ImageFormat.Png)
        Dim jpg As String = MakeImage("Photo.jpg", ImageFormat.Jpeg)
        Using dialogs As New Dialogs()
            Dim f As frmMerge = OpenMain()
            dialogs.Answer("file:" & docx)
            f.btnUploadFiles.PerformClick()
            Assert.Empty(f.ActiveListView.Items)

            IsLicensed = True
            f.LoadApplicationDefaults()
            dialogs.Answer("file:" & String.Join("|", {docx, rtf, png, jpg}))
            f.btnUploadFiles.PerformClick()
            Assert.Empty(dialogs.Unanswered)
            Dim r As List(Of String()) = Rows(f)
            ' "02 Notes" loses its prefix. The page counts are 1, 2, 1 and 1, giving start pages
            ' 1, 1 + 1 = 2, 2 + 2 = 4 and 4 + 1 = 5.
            Assert.Equal({"Letter", "Notes", "Plan", "Photo"}, r.Select(Function(x) x(1)))
            Assert.Equal({"1", "2", "1", "1"}, r.Select(Function(x) x(3)))
            Assert.Equal({"1", "2", "4", "5"}, r.Select(Function(x) x(4)))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub OutlookMessageIsSavedAsPdfBesideItAndListed()
        ' The message is converted into Mail.pdf beside the source, and the row's Tag holds that
        ' PDF's path. The broken message is reported and gets no PDF.
        Dim msg As String = MakeMsg("Mail.msg", "Bundle for the hearing")
        Dim broken As String = docs & "/Broken.msg"
        File.WriteAllText(broken, "not a message")
        Using dialogs As New Dialogs()
            Dim f As frmMerge = OpenPro()
            dialogs.Answer("file:" & msg & "|" & broken, "OK")
            f.btnUploadFiles.PerformClick()
            Assert.True(File.Exists(docs & "/Mail.pdf"))
            Assert.Equal({"Mail"}, Rows(f).Select(Function(x) x(1)))
            Assert.EndsWith("Mail.pdf", f.ActiveListView.Items(0).Tag.ToString)
            Assert.Contains("01. Broken.msg", dialogs.Messages.Last)
            Assert.False(File.Exists(docs & "/Broken.pdf"))
            f.Close()
        End Using
        Using pdf As PdfDocument = ReadPdf(docs & "/Mail.pdf")
            Assert.True(pdf.PageCount >= 1)
            Assert.Equal(595, CInt(pdf.Pages(0).Width.Point))
        End Using
    End Sub

    <Fact>
    Public Sub PdfBesideAMessageIsTakenInsteadOfConverting()
        Dim msg As String = MakeMsg("Mail.msg", "Bundle")
        ' A four-page PDF already sits beside the message. The row shows 4 pages and the first
        ' page is still 301 points wide, so the existing file was used and not overwritten.
        MakePdf(docs & "/Mail.pdf", 4, 300)
        Using dialogs As New Dialogs()
            Dim f As frmMerge = OpenPro()
            dialogs.Answer("file:" & msg)
            f.btnUploadFiles.PerformClick()
            Assert.Equal("4", Rows(f)(0)(3))
            Assert.Equal(301, CInt(ReadPdf(docs & "/Mail.pdf").Pages(0).Width.Point))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub MergeOfMixedDocumentsKeepsListOrderBookmarksAndRotation()
        Dim pdf As String = MakePdf(docs & "/Cover.pdf", 2, 400)
        Dim rtf As String = MakeRtf("Notes.rtf", "First page", "Second page")
        Dim png As String = MakeImage("Plan.png", ImageFormat.Png)
        Dim output As String = TestFolder("out")
        Using dialogs As New Dialogs()
            Dim f As frmMerge = OpenPro()
            dialogs.Answer("file:" & String.Join("|", {pdf, rtf, png}))
            f.btnUploadFiles.PerformClick()
            f.ActiveListView.SelectedItems.Clear()
            ' Only the RTF (row 1) is turned 180°. Its two pages land at indexes 2 and 3, so the
            ' bookmarks point at 0, 2 and 4: Cover's two pages, then Notes' two, then the image's
            ' one.
            f.ActiveListView.Items(1).Selected = True
            f.btnRotate180.PerformClick()
            f.txtMergePath.Text = output
            f.txtMergeFileName.Text = "Mixed.pdf"
            f.chkNoBookmarks.Checked = False
            dialogs.Answer("Yes")
            f.btnMergePDF.PerformClick()
            Assert.Empty(dialogs.Unanswered)
            f.Close()
        End Using
        Using merged As PdfDocument = ReadPdf(output & "/Mixed.pdf")
            Dim pages As List(Of PdfPage) = merged.Pages.Cast(Of PdfPage).ToList()
            Assert.Equal(5, pages.Count)
            Assert.Equal({401, 402}, pages.Take(2).Select(Function(p) CInt(p.Width.Point)))
            Assert.Equal({0, 0, 180, 180, 0}, pages.Select(Function(p) p.Rotate))
            Assert.Equal({"Cover", "Notes", "Plan"}, merged.Outlines.Select(Function(o) o.Title))
            Assert.Equal({0, 2, 4}, merged.Outlines.Select(Function(o) pages.IndexOf(o.DestinationPage)))
        End Using
    End Sub

    <Fact>
    Public Sub DocumentThatCannotBeConvertedStopsTheMerge()
        Dim rtf As String = MakeRtf("Notes.rtf", "Only page")
        Dim output As String = TestFolder("out")
        Using dialogs As New Dialogs()
            Dim f As frmMerge = OpenPro()
            dialogs.Answer("file:" & rtf)
            f.btnUploadFiles.PerformClick()
            ' The RTF is overwritten with three bytes after it has been listed, so the conversion
            ' only fails during the merge. "Yes" starts the merge and the two "OK"s dismiss the
            ' messages. No output file is written.
            File.WriteAllBytes(rtf, {1, 2, 3})
            f.txtMergePath.Text = output
            f.txtMergeFileName.Text = "Stopped.pdf"
            dialogs.Answer("Yes", "OK", "OK")
            f.btnMergePDF.PerformClick()
            Assert.Contains("There was a problem converting ""Notes.rtf"" to PDF!", dialogs.Messages)
            Assert.False(File.Exists(output & "/Stopped.pdf"))
            f.Close()
        End Using

        ' A spreadsheet that cannot be read is a failed conversion too.
        Dim book As String = docs & "/Book.xlsx"
        File.WriteAllText(book, "not a workbook")
        Dim errOutput As String = Nothing
        ' For an unreadable workbook the conversion returns False and fills errOutput with a
        ' message.
        Assert.False(AsposeDocConversion("", book, output & "/Book.pdf", "Sheet1", errOutput))
        Assert.NotEmpty(errOutput)
    End Sub
End Class
