Imports PdfSharp.Pdf

''' <summary>
''' The Lite jobs: load, arrange, retitle, rotate and merge PDF documents.
''' </summary>
Public Class MergeTests
    ''' <summary>
    ''' The three PDFs are written when the fields initialise, which in Visual Basic happens before
    ''' the constructor body, so they already exist when Fresh() runs. Later asserts read Alpha's
    ''' pages back as 501 and 502 points wide, Beta's as 601 to 603 and Gamma's as 701. The width of
    ''' any merged page therefore tells which document and page it came from.
    ''' </summary>
    Private ReadOnly docs As String = TestFolder("docs")
    Private ReadOnly alpha As String = MakePdf(docs & "/01 Alpha.pdf", 2, 500)
    Private ReadOnly beta As String = MakePdf(docs & "/02 Beta.pdf", 3, 600)
    Private ReadOnly gamma As String = MakePdf(docs & "/Gamma.pdf", 1, 700)

    ''' <summary>
    ''' xUnit builds a new instance of the class for every Fact, so Fresh() and the field
    ''' initialisers run again before each test.
    ''' </summary>
    Public Sub New()
        Fresh()
    End Sub

    ''' <summary>
    ''' Load Files with the three PDFs, as the file dialog hands them over.
    ''' </summary>
    Private Function LoadThree(dialogs As Dialogs) As frmMerge
        ' The three paths are joined with "|" into one queued answer. The click on btnUploadFiles
        ' consumes it, so the answer must be queued before the click.
        Dim f As frmMerge = OpenMain()
        dialogs.Answer("file:" & String.Join("|", {alpha, beta, gamma}))
        f.btnUploadFiles.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub LoadFilesListsEachPdfOnceWithItsPagesAndReportsOthers()
        ' The second load offers Alpha again together with a file that is not a PDF. "OK" is
        ' queued to dismiss the report box that the broken file brings up.
        Dim broken As String = docs & "/broken.pdf"
        File.WriteAllText(broken, "not a PDF")
        Using dialogs As New Dialogs()
            Dim f As frmMerge = LoadThree(dialogs)
            dialogs.Answer("file:" & alpha & "|" & broken, "OK")
            f.btnUploadFiles.PerformClick()

            ' Going by the asserts, each row holds its position, title, last-write time, page
            ' count, start page and rotation, in that order.
            Dim r As List(Of String()) = Rows(f)
            Assert.Equal({"Alpha", "Beta", "Gamma"}, r.Select(Function(x) x(1)))
            Assert.Equal({"2", "3", "1"}, r.Select(Function(x) x(3)))
            ' Start pages are a running sum of the page counts. Alpha starts at 1, Beta at 1 + 2 =
            ' 3 and Gamma at 3 + 3 = 6.
            Assert.Equal({"1", "3", "6"}, r.Select(Function(x) x(4)))
            Assert.All(r, Sub(x) Assert.Equal("0°", x(5)))
            Assert.Equal(File.GetLastWriteTimeUtc(alpha).ToString, r(0)(2))
            Assert.Equal("Total Documents: 3", f.lblTotalDocs.Text)
            Assert.Equal("Total Pages: 6", f.lblTotalPages.Text)
            Assert.Same(f.ssMerge, f.slMerge.GetCurrentParent())
            ' The report numbers the failed file as "01." and does not mention Alpha. The
            ' re-offered duplicate is skipped without a message and, per the asserts above, is
            ' still listed only once.
            Assert.Contains("01. broken.pdf", dialogs.Messages.Last)
            Assert.DoesNotContain("Alpha", dialogs.Messages.Last)
            Assert.False(f.wbInfo.Visible)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub LoadFolderTakesThePdfsOfTheFolder()
        ' The .txt file sits in the folder so that the import can be seen to skip files that are
        ' not documents.
        File.WriteAllText(docs & "/notes.txt", "not a document")
        MakePdf(docs & "/Delta.pdf", 1, 800)
        ' The first folder import points at an empty folder. The status line then reports zero
        ' imported files and nothing is listed.
        SetAppSetting("DefaultImportFolder", TestFolder("empty"))
        Using dialogs As New Dialogs()
            Dim f As frmMerge = OpenMain()
            dialogs.Answer("OK")
            f.btnUploadFolders.PerformClick()
            Assert.Equal("0 file(s) were imported.", f.slMerge.Text)
            Assert.True(SetAppSetting("DefaultImportFolder", docs))
            dialogs.Answer("OK")
            f.btnUploadFolders.PerformClick()
            ' The expected order matches the file names' ordinal order, because "0" sorts before
            ' letters. notes.txt does not appear in the list.
            Assert.Equal({"Alpha", "Beta", "Delta", "Gamma"}, Rows(f).Select(Function(x) x(1)))
            ' An empty Unanswered list means both queued "OK" answers were consumed, one by each
            ' folder click.
            Assert.Empty(dialogs.Unanswered)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ArrangeMovesRemovesAndStartsANewLayout()
        Using dialogs As New Dialogs()
            Dim f As frmMerge = LoadThree(dialogs)
            ' Selecting Gamma (row 2) and moving it up swaps it with Beta. The positions are
            ' renumbered 1 to 3. The start pages are recomputed as Alpha 1, Gamma 1 + 2 = 3 and
            ' Beta 3 + 1 = 4.
            f.ActiveListView.SelectedItems.Clear()
            f.ActiveListView.Items(2).Selected = True
            f.btnMoveUp.PerformClick()
            Assert.Equal({"Alpha", "Gamma", "Beta"}, Rows(f).Select(Function(x) x(1)))
            Assert.Equal({"1", "2", "3"}, Rows(f).Select(Function(x) x(0)))
            Assert.Equal({"1", "3", "4"}, Rows(f).Select(Function(x) x(4)))

            ' Moving the first row down swaps Alpha with Gamma. Alpha stays selected, which is why
            ' the confirmed removal below drops Alpha.
            f.ActiveListView.SelectedItems.Clear()
            f.ActiveListView.Items(0).Selected = True
            f.btnMoveDown.PerformClick()
            Assert.Equal({"Gamma", "Alpha", "Beta"}, Rows(f).Select(Function(x) x(1)))

            ' "No" to the removal question leaves all three rows. "Yes" removes the selected row,
            ' after which positions and start pages are renumbered: Gamma 1 and Beta 1 + 1 = 2,
            ' with 1 + 3 = 4 pages in total.
            dialogs.Answer("No")
            f.btnRemove.PerformClick()
            Assert.Equal(3, f.ActiveListView.Items.Count)
            dialogs.Answer("Yes")
            f.btnRemove.PerformClick()
            Assert.Equal({"Gamma", "Beta"}, Rows(f).Select(Function(x) x(1)))
            Assert.Equal({"1", "2"}, Rows(f).Select(Function(x) x(0)))
            Assert.Equal({"1", "2"}, Rows(f).Select(Function(x) x(4)))
            Assert.Equal("Total Pages: 4", f.lblTotalPages.Text)

            f.ActiveListView.Items(1).Selected = True
            ' F3 empties the whole list even though only one row is selected. It also clears and
            ' disables the title box, because no row is left to edit.
            Run(f, "ProcessCmdKey", New Message(), Keys.F3)
            Assert.Empty(f.ActiveListView.Items)
            Assert.Equal("Total Documents: 0", f.lblTotalDocs.Text)
            Assert.Equal({"", "False"}, {f.txtIndexText.Text, CStr(f.txtIndexText.Enabled)})
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DropMovesTheDraggedItemToTheMarkAndTheMergeFollows()
        Dim output As String = TestFolder("out")
        Using dialogs As New Dialogs()
            Dim f As frmMerge = LoadThree(dialogs)
            ' A file dragged in from outside the list gets DragDropEffects.None at DragEnter, so
            ' dropping files does not add rows.
            Dim files As New DragEventArgs(New DataObject(DataFormats.FileDrop, {gamma}), 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy)
            Run(f, "ActiveListView_DragEnter", f.ActiveListView, files)
            Assert.Equal(DragDropEffects.None, files.Effect)

            f.ActiveListView.SelectedItems.Clear()
            f.ActiveListView.Items(0).Selected = True
            ' The cursor is placed five pixels into the third row at half its height, and the drag
            ' carries the first ListViewItem itself.
            Dim over As Rectangle = f.ActiveListView.GetItemRect(2)
            Cursor.Position = f.ActiveListView.PointToScreen(New Point(over.X + 5, over.Y + over.Height \ 2))
            Dim drag As New DragEventArgs(New DataObject(f.ActiveListView.Items(0)), 0, Cursor.Position.X, Cursor.Position.Y, DragDropEffects.Move, DragDropEffects.None)
            ' The handlers are called directly, in the order Windows Forms raises them during a
            ' drag.
            For Each handler As String In {"ActiveListView_DragEnter", "ActiveListView_DragOver", "ActiveListView_DragDrop"}
                Run(f, handler, f.ActiveListView, drag)
            Next
            Assert.Equal(DragDropEffects.Move, drag.Effect)
            ' The drop only finishes once tmrRefresh has fired, so messages are pumped until the
            ' timer turns itself off.
            Do While f.tmrRefresh.Enabled
                Application.DoEvents()
            Loop
            Dim r As List(Of String()) = Rows(f)
            ' Alpha, dropped on the third row, ends last. The start pages become Beta 1, Gamma 1 +
            ' 3 = 4 and Alpha 4 + 1 = 5, and the moved row keeps its selection.
            Assert.Equal({"Beta", "Gamma", "Alpha"}, r.Select(Function(x) x(1)))
            Assert.Equal({"1", "2", "3"}, r.Select(Function(x) x(0)))
            Assert.Equal({"1", "4", "5"}, r.Select(Function(x) x(4)))
            Assert.True(f.ActiveListView.Items(2).Selected)

            f.txtMergePath.Text = output
            f.txtMergeFileName.Text = "Dragged.pdf"
            dialogs.Answer("Yes")
            f.btnMergePDF.PerformClick()
            f.Close()
        End Using
        ' The widths show that the merge follows the rearranged list: Beta's three pages, then
        ' Gamma's one, then Alpha's two.
        Assert.Equal({601, 602, 603, 701, 501, 502}, ReadPdf(output & "/Dragged.pdf").Pages.Cast(Of PdfPage).Select(Function(p) CInt(p.Width.Point)))
    End Sub

    <Fact>
    Public Sub TitlesAreEditedResetAndRecased()
        Using dialogs As New Dialogs()
            Dim f As frmMerge = LoadThree(dialogs)
            ' Typing a title for Beta enables the reset button. Reset brings back the title taken
            ' from the file name. Saving stores the typed text without its surrounding spaces.
            f.ActiveListView.SelectedItems.Clear()
            f.ActiveListView.Items(1).Selected = True
            f.txtIndexText.Text = "beta report"
            Assert.True(f.btnResetBookmark.Enabled)
            f.btnResetBookmark.PerformClick()
            Assert.Equal("Beta", f.txtIndexText.Text)
            f.txtIndexText.Text = " beta report "
            f.btnSave.PerformClick()
            Assert.Equal("beta report", Rows(f)(1)(1))

            ' Proper case capitalises each word and upper case capitalises every letter. Reset
            ' case goes back to the file-derived "Beta", not to the edited text.
            f.btnProperCase.PerformClick()
            Assert.Equal("Beta Report", Rows(f)(1)(1))
            f.btnUpperCase.PerformClick()
            Assert.Equal("BETA REPORT", Rows(f)(1)(1))
            f.btnResetCase.PerformClick()
            Assert.Equal("Beta", Rows(f)(1)(1))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RotateSetsTheSelectedRowsAndShowsThemBoldItalic()
        Using dialogs As New Dialogs()
            Dim f As frmMerge = LoadThree(dialogs)
            ' Rows 0 and 2 are both selected, so the rotation goes to each of them while row 1
            ' keeps 0°. DoEvents lets pending UI work run before the row fonts are checked.
            f.ActiveListView.SelectedItems.Clear()
            f.ActiveListView.Items(0).Selected = True
            f.ActiveListView.Items(2).Selected = True
            f.btnRotate270.PerformClick()
            Application.DoEvents()
            Assert.Equal({"270°", "0°", "270°"}, Rows(f).Select(Function(x) x(5)))
            Assert.Equal(FontStyle.Bold Or FontStyle.Italic, f.ActiveListView.Items(0).Font.Style)
            Assert.Equal(FontStyle.Regular, f.ActiveListView.Items(1).Font.Style)
            ' With the same selection, 0° brings both turned rows back, so all three read 0°.
            f.btnRotate0.PerformClick()
            Assert.Equal({"0°", "0°", "0°"}, Rows(f).Select(Function(x) x(5)))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub OutputFolderThatDoesNotExistIsShownAndNotMergedInto()
        Using dialogs As New Dialogs()
            Dim f As frmMerge = LoadThree(dialogs)
            ' With the file-name box empty, F6 fills it with the last folder name of the
            ' documents' path plus ".PDF".
            f.txtMergeFileName.Text = ""
            Run(f, "ProcessCmdKey", New Message(), Keys.F6)
            Assert.Equal(Path.GetFileName(docs) & ".PDF", f.txtMergeFileName.Text)

            ' Setting the path text alone, without a click, is enough to show the invalid-path
            ' label and disable the merge button for a folder that does not exist. Setting it back
            ' to an existing folder reverses both.
            f.txtMergePath.Text = docs & "/missing"
            Assert.True(f.lblInvalidPath.Visible)
            Assert.False(f.btnMergePDF.Enabled)
            f.txtMergePath.Text = docs
            Assert.False(f.lblInvalidPath.Visible)
            Assert.True(f.btnMergePDF.Enabled)

            Dim output As String = TestFolder("out")
            ' Choosing an existing PDF as the target splits its path into folder and file name.
            ' Because that file exists, the open button is enabled.
            dialogs.Answer("file:" & MakePdf(output & "/Earlier.pdf", 1, 300))
            f.btnSelectPDF.PerformClick()
            Assert.Equal({output, "Earlier.pdf"}, {f.txtMergePath.Text, f.txtMergeFileName.Text})
            Assert.True(f.btnOpenPDF.Enabled)
            ' "OK" accepts the folder dialog, and the output folder is left as it is.
            dialogs.Answer("OK")
            f.btnSelectFolder.PerformClick()
            Assert.Equal(output, f.txtMergePath.Text)
            Assert.Empty(dialogs.Unanswered)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub MergeMakesOneBookmarkedPdfInListOrderWithRotation()
        Dim output As String = TestFolder("out")
        Using dialogs As New Dialogs()
            Dim f As frmMerge = LoadThree(dialogs)
            ' The file name is given without an extension and bookmarks are switched on. Only Beta
            ' (row 1) is turned 90°. "Yes" is the one answer the merge consumes.
            f.txtMergePath.Text = output
            f.txtMergeFileName.Text = "Bundle"
            f.chkNoBookmarks.Checked = False
            f.ActiveListView.SelectedItems.Clear()
            f.ActiveListView.Items(1).Selected = True
            f.btnRotate90.PerformClick()
            dialogs.Answer("Yes")
            f.btnMergePDF.PerformClick()
            Assert.Empty(dialogs.Unanswered)
            ' ".pdf" is added to the bare name, and that completed name is stored in the
            ' MergeFileName setting.
            Assert.Equal("Bundle.pdf", f.txtMergeFileName.Text)
            Assert.Equal("Bundle.pdf", GetAppSetting("MergeFileName", ""))
            Assert.True(f.btnOpenPDF.Enabled)
            f.btnOpenPDF.PerformClick()
            ' The double-click is sent with no sender and opens the row that is still selected,
            ' Beta, whose file name appears in the status line.
            Run(f, "ActiveListView_DoubleClick", Nothing, EventArgs.Empty)
            Assert.Equal("Opening ""02 Beta.pdf"" ...", f.slMerge.Text)
            f.Close()
        End Using

        Using merged As PdfDocument = ReadPdf(output & "/Bundle.pdf")
            ' The pages come out in list order, and only Beta's three pages carry the 90°
            ' rotation.
            Assert.Equal({501, 502, 601, 602, 603, 701}, merged.Pages.Cast(Of PdfPage).Select(Function(p) CInt(p.Width.Point)))
            Assert.Equal({0, 0, 90, 90, 90, 0}, merged.Pages.Cast(Of PdfPage).Select(Function(p) p.Rotate))
            Assert.Equal({"Alpha", "Beta", "Gamma"}, merged.Outlines.Select(Function(o) o.Title))
            ' The bookmarks point at page indexes 0, 2 and 5. Beta starts after Alpha's 2 pages,
            ' and Gamma starts after 2 + 3 = 5 pages.
            Assert.Equal({0, 2, 5}, merged.Outlines.Select(Function(o) merged.Pages.Cast(Of PdfPage).ToList().IndexOf(o.DestinationPage)))
            Assert.Equal(PdfPageMode.UseOutlines, merged.PageMode)
        End Using
        ' The source files are left unchanged: Alpha is still there and Beta's first page is still
        ' at 0°. The rotation goes only into the merged output.
        Assert.True(File.Exists(alpha))
        Assert.Equal(0, ReadPdf(beta).Pages(0).Rotate)
    End Sub

    <Fact>
    Public Sub MergeWithoutBookmarksAfterTheOverwriteQuestion()
        Dim output As String = TestFolder("out")
        ' A one-page Bundle.pdf already exists. The "No bookmarks" box is ticked after Fresh, so
        ' this merge runs with its default.
        MakePdf(output & "/Bundle.pdf", 1, 300)
        Using dialogs As New Dialogs()
            Dim f As frmMerge = LoadThree(dialogs)
            f.txtMergePath.Text = output
            f.txtMergeFileName.Text = "Bundle.pdf"
            Assert.True(f.chkNoBookmarks.Checked)
            ' "No" to the overwrite question leaves the old one-page file in place. The merge only
            ' runs after "Yes".
            dialogs.Answer("No")
            f.btnMergePDF.PerformClick()
            Assert.Contains("already exists", dialogs.Messages.Last)
            Assert.Equal(1, ReadPdf(output & "/Bundle.pdf").PageCount)
            dialogs.Answer("Yes")
            f.btnMergePDF.PerformClick()
            f.Close()
        End Using
        Using merged As PdfDocument = ReadPdf(output & "/Bundle.pdf")
            ' The merged file has 2 + 3 + 1 = 6 pages and no outline entries, because "No
            ' bookmarks" stayed ticked.
            Assert.Equal(6, merged.PageCount)
            Assert.Equal(0, merged.Outlines.Count)
        End Using
    End Sub

    <Fact>
    Public Sub PrefixRuleDropsALeadingNumberOnlyWhileTicked()
        Dim f As frmMerge = OpenMain()
        ' A leading number is dropped only when a space follows it, as in "03 " and "1.5 ". Digits
        ' joined to the text, or numbers in the middle of the name, are kept. With the box
        ' unticked, the prefix stays.
        Assert.Equal("Invoice March", Run(f, "GetBookMarkTitle", "/docs/03 Invoice March.pdf"))
        Assert.Equal("Report", Run(f, "GetBookMarkTitle", "/docs/1.5 Report.pdf"))
        Assert.Equal("2024Report", Run(f, "GetBookMarkTitle", "/docs/2024Report.pdf"))
        Assert.Equal("Annex 03 B", Run(f, "GetBookMarkTitle", "/docs/Annex 03 B.pdf"))
        f.chkRemoveNumPrefix.Checked = False
        Assert.Equal("03 Invoice March", Run(f, "GetBookMarkTitle", "/docs/03 Invoice March.pdf"))
        f.Close()
    End Sub

    <Fact>
    Public Sub RotationIsAddedToThePagesOwnRotation()
        Dim f As frmMerge = OpenMain()
        ' Turned.pdf has two pages that are already rotated 90°. The row asks for 270°, and 90 +
        ' 270 = 360 comes out as 0. A new file is written and its path returned.
        Dim turned As String = MakePdf(docs & "/Turned.pdf", 2, 400, 90)
        Dim item As New ListViewItem("1")
        item.Tag = turned
        ' The sub-items follow the row layout of title, date, page count, start page and rotation.
        item.SubItems.AddRange({"Turned", "", "2", "1", "270°"})
        Dim processed As String = modPDF.GetProcessedFile(item)
        Assert.NotEqual(turned, processed)
        Assert.Equal({0, 0}, ReadPdf(processed).Pages.Cast(Of PdfPage).Select(Function(p) p.Rotate))

        ' The file is rewritten as one page at 180°, and the page count in the row is brought into
        ' line with it. With 270° added, 180 + 270 = 450 comes out as 90.
        MakePdf(turned, 1, 400, 180)
        item.SubItems(3).Text = "1"
        item.SubItems(5).Text = "270°"
        Assert.Equal(90, ReadPdf(modPDF.GetProcessedFile(item)).Pages(0).Rotate)
        ' At 0° no rotation is needed, and the original path is returned unchanged.
        item.SubItems(5).Text = "0°"
        Assert.Equal(turned, modPDF.GetProcessedFile(item))
        f.Close()
    End Sub
End Class
