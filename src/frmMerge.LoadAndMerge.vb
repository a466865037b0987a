' Runs a document-merge window: files picked in an open-file dialog become rows of ActiveListView,
' rows can be reordered by dragging and given edited bookmark titles, and the merge button passes
' the rows, in list order, to MergeAndBookMarkPdfFiles. Each row keeps the source path in Tag.
' Sub-items 1 to 5 hold the bookmark title, the UTC last write time, the page count, the first
' page in the merged output and an angle text that starts at "0°"; other methods read these by
' index. GetPageNo derives page numbers from the current row order, so AutoNumberIndex must run
' again after any reorder, as tmrRefresh_Tick does. Most handlers set CanSave when something
' changes and end by calling Status.
Imports System.ComponentModel
Imports System.IO
Imports System.Security.Permissions
Imports AlphaFS = Alphaleonis.Win32

Partial Public Class frmMerge
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the insertion mark while rows of the list are dragged within it. Files dragged in from
    ''' outside, and drags with more than one selected row, get no drop effect. Hovering on the
    ''' first or second-last visible row scrolls the list one row. Any exception is swallowed, so a
    ''' drag over the list never raises an error.
    ''' </summary>
    Private Sub ActiveListView_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ActiveListView.DragOver

        Try
            ' A drag that carries files has the "FileDrop" format and is refused here, so only a
            ' single row of the list itself can be moved by dragging.
            If DragAndDropFiles(e) Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If

            ' reduces flicker when dragging over itself
            If (ActiveListView.SelectedItems.Count > 1) Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If

            Dim pt As Point

            pt = ActiveListView.PointToClient(Cursor.Position)
            ' NearestIndex gives -1 when no row is near the cursor; that value reaches
            ' InsertionMark.Index below, and an index of -1 hides the mark.
            Dim dragOverIndex As Integer = ActiveListView.InsertionMark.NearestIndex(pt)

            ' The cursor is on the topmost visible row and that row is not row 0: bringing the row
            ' above into view scrolls up by one row for each DragOver event.
            If ActiveListView.TopItem.Index = dragOverIndex And dragOverIndex > 0 Then
                ' if you are near the top of list, perform vscroll first
                ActiveListView.EnsureVisible(dragOverIndex - 1) ' scroll up
            Else

                Dim itmIndex As Integer = ActiveListView.TopItem.Index
                Dim ListHeight As Integer = ActiveListView.ClientRectangle.Height - 1 'height of listview in pixels
                Dim ListViewStart As Integer = ActiveListView.GetItemRect(itmIndex).Y ' y loc in listview of leftmost item
                Dim ItemHeight As Integer = ActiveListView.GetItemRect(0).Height 'height of each item in pixels
                ' VB's / gives a Double, and assigning it to an Integer rounds it. Example: client
                ' height 201 gives ListHeight 200; with the top row at Y 25 and rows 17 px high,
                ' (200 - 25) / 17 = 10.29, which becomes 10.
                Dim VisTotal As Integer = (ListHeight - ListViewStart) / ItemHeight 'how many items are visible
                ' Example: top row 20 with 10 visible rows in a 100-row list gives 30. Hovering on
                ' row 29 then brings row 30 into view, scrolling down one row.
                Dim LastVisIndex As Integer = Math.Min(ActiveListView.Items.Count - 1, itmIndex + VisTotal) 'most recent visible item

                ' if you are near the bottom of list, perform vscroll first
                If dragOverIndex = LastVisIndex - 1 And LastVisIndex < ActiveListView.Items.Count - 1 Then
                    ActiveListView.EnsureVisible(dragOverIndex + 1) ' scroll down
                ElseIf dragOverIndex = ActiveListView.Items.Count - 1 Then

                End If

            End If

            ' marker before or after ?
            ActiveListView.InsertionMark.AppearsAfterItem = ActiveListView.SelectedIndices(0) <= dragOverIndex
            ' The mark goes after the hovered row when the selected row lies at or above it. With
            ' row 2 selected and the cursor on row 5, it shows after 5; with row 7 selected, it
            ' shows before 5.
            ActiveListView.InsertionMark.Index = dragOverIndex

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' These draw handlers only run while the list is owner-drawn. Headers and sub-items keep the
    ''' default drawing, and DrawItem only adjusts colours and fonts before its own default draw.
    ''' </summary>
    Private Sub ActiveListView_DrawColumnHeader(sender As Object, e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles ActiveListView.DrawColumnHeader
        e.DrawDefault = True
    End Sub

    Private Sub ActiveListView_DrawItem(sender As Object, e As System.Windows.Forms.DrawListViewItemEventArgs) Handles ActiveListView.DrawItem
        Try
            e.DrawDefault = True ' default draw only the first column

            ' Even rows get Cornsilk and odd rows the window colour; rows marked with
            ' InvalidDocumentBackColor keep that colour. A colour is set only when it differs,
            ' since setting it repaints the row.
            If e.ItemIndex Mod 2 = 0 Then

                If Not e.Item.BackColor = InvalidDocumentBackColor AndAlso Not e.Item.BackColor = Color.Cornsilk Then

                    e.Item.BackColor = Color.Cornsilk

                    For Each it In e.Item.SubItems
                        it.backcolor = Color.Cornsilk
                    Next
                End If

            Else

                If Not e.Item.BackColor = InvalidDocumentBackColor AndAlso Not e.Item.BackColor = SystemColors.Window Then

                    e.Item.BackColor = SystemColors.Window

                    For Each it In e.Item.SubItems
                        it.backcolor = SystemColors.Window
                    Next
                End If

            End If

            ' A row whose sub-item 5 text is anything but "0°" is drawn bold italic, and it
            ' returns to regular once the text is "0°" again. Each branch checks the current style
            ' first, so a new Font is built only when the style actually changes, not on every
            ' paint.
            If Not e.Item.SubItems(5).Text = "0°" Then

                If e.Item.Font.Style = FontStyle.Regular Then
                    Dim fs As FontStyle = FontStyle.Bold Or FontStyle.Italic
                    e.Item.Font = New Font(e.Item.Font.FontFamily, e.Item.Font.Size, fs)
                End If

            Else
                If Not e.Item.Font.Style = FontStyle.Regular Then
                    e.Item.Font = New Font(e.Item.Font.FontFamily, e.Item.Font.Size, FontStyle.Regular)
                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub ActiveListView_DrawSubItem(sender As Object, e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles ActiveListView.DrawSubItem
        e.DrawDefault = True
    End Sub

    Private Sub ActiveListView_GotFocus(sender As Object, e As System.EventArgs) Handles ActiveListView.GotFocus
        Try

        Catch ex As Exception

        End Try

    End Sub

    Private Sub ActiveListView_LostFocus(sender As Object, e As System.EventArgs) Handles ActiveListView.LostFocus
        Try

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The timer turns itself off first, so each time it is enabled elsewhere it gives exactly one
    ''' pass. That pass reselects the row at dragIndex, scrolls it into view and renumbers all rows
    ''' inside BeginUpdate/EndUpdate, so the list repaints once. dragIndex must be a valid row
    ''' index; otherwise the lookup throws and the rest of the pass is skipped.
    ''' </summary>
    Private Sub tmrRefresh_Tick(sender As Object, e As System.EventArgs) Handles tmrRefresh.Tick

        Try
            tmrRefresh.Enabled = False

            ' update index numbers
            ActiveListView.BeginUpdate()

            ActiveListView.SelectedItems.Clear()
            ActiveListView.Items(dragIndex).Selected = True
            ActiveListView.EnsureVisible(dragIndex)

            AutoNumberIndex()
            ActiveListView.EndUpdate()

            ActiveListView.Focus()
            Status()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Rewrites column 0 as each row's 1-based position and sub-item 4 as the row's first page in
    ''' the merged output. Example: rows of 3, 5 and 2 pages get first pages 1, 4 and 9. GetPageNo
    ''' rescans from the top for every row, so the work grows with the square of the row count.
    ''' </summary>
    Private Sub AutoNumberIndex()
        Try

            Dim incr As Integer
            Dim I As Integer

            For I = 0 To ActiveListView.Items.Count - 1

                ' increment PDF bookmark number
                ActiveListView.Items(I).Text = I + 1
                ' increment PDF page number
                incr = GetPageNo(ActiveListView.Items(I).Tag)
                ActiveListView.Items(I).SubItems(4).Text = incr.ToString

            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the dragged data offers the "FileDrop" format, meaning files dragged from
    ''' the shell. If reading the formats fails, the result is False. Every call also runs Status.
    ''' </summary>
    Private Function DragAndDropFiles(e As System.Windows.Forms.DragEventArgs) As Boolean
        DragAndDropFiles = False

        Try

            Dim i As Integer

            For i = 0 To e.Data.GetFormats.Length - 1
                If e.Data.GetFormats()(i).Equals("FileDrop") Then
                    DragAndDropFiles = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            DragAndDropFiles = False
        End Try

        Status()

        Return DragAndDropFiles

    End Function

    ''' <summary>
    ''' Appends one row for FilePath and returns it. It returns Nothing, with no row left in the
    ''' list, when the page count is 0 or any step throws. The icon for each extension is fetched
    ''' once and cached in ilDocs under the lower-case extension without its dot, so
    ''' "C:\a\Report.PDF" is stored under the key "pdf".
    ''' </summary>
    Private Function LoadDocumentIntoList(FilePath As String) As ListViewItem

        LoadDocumentIntoList = Nothing

        Try

            Dim valid As Integer = 0

            Dim fileExt As String = Path.GetExtension(FilePath).Replace(".", "").ToLower

            Dim fileIcon As Image = Nothing

            If Not ilDocs.Images.ContainsKey(fileExt) Then
                fileIcon = GetAssociatedIcon(FilePath)
                If fileIcon IsNot Nothing Then
                    ilDocs.Images.Add(fileExt, fileIcon)
                End If
            End If

            ' With a page count of zero the function leaves with no row added, and
            ' btnUploadFiles_Click then lists the file as skipped.
            Dim totpages As Integer = GetDocumentPageCount(FilePath, "")

            If totpages = 0 Then
                Exit Try
            End If

            Dim indx As Integer = ilDocs.Images.IndexOfKey(fileExt)

            If Not indx = -1 Then
                fileIcon = ilDocs.Images.Item(indx)
            Else
                Console.WriteLine()
            End If

            Dim idx As Integer = ActiveListView.Items.Count + 1
            ' The row is added before its sub-items exist, so GetPageNo further down finds the new
            ' row and sums only the rows above it. When no icon was cached, indx is -1 and the row
            ' has no image.
            LoadDocumentIntoList = ActiveListView.Items.Add(idx.ToString, indx)

            ' Tag must be set before GetPageNo runs, because GetPageNo identifies rows by
            ' comparing their Tag with the path.
            LoadDocumentIntoList.Tag = FilePath

            Dim indextitle = GetBookMarkTitle(FilePath)
            LoadDocumentIntoList.SubItems.Add(indextitle)

            ' The time is read through AlphaFS as UTC and stored as text in the current culture's
            ' format.
            Dim timestamp = AlphaFS.Filesystem.File.GetFileSystemEntryInfo(FilePath).LastWriteTimeUtc
            LoadDocumentIntoList.SubItems.Add(timestamp.ToString)

            LoadDocumentIntoList.SubItems.Add(totpages.ToString)

            Dim firstpage = GetPageNo(FilePath)
            LoadDocumentIntoList.SubItems.Add(firstpage.ToString)
            ' Sub-items are added in a fixed order so that their indices 1 to 5 match what the
            ' rest of the form reads: title, time, page count, first page and angle text.
            LoadDocumentIntoList.SubItems.Add("0°")

            If valid = 1 And totpages > 0 Then
                LoadDocumentIntoList.ForeColor = Color.DarkRed
                LoadDocumentIntoList.Font = New Font(LoadDocumentIntoList.Font.FontFamily, LoadDocumentIntoList.Font.Size, FontStyle.Bold)
            End If

        Catch ex As Exception
            ' An item already added but left incomplete is taken out again.
            If LoadDocumentIntoList IsNot Nothing Then LoadDocumentIntoList.Remove()
            LoadDocumentIntoList = Nothing
        End Try

        Status()

        Return LoadDocumentIntoList

    End Function

    ''' <summary>
    ''' Returns the file name without folder or extension. When chkRemoveNumPrefix is checked, a
    ''' numeric first word is dropped: "01 Intro Letter.pdf" gives "Intro Letter". Only a word
    ''' ending at a space counts, so "01-Intro.pdf" stays "01-Intro". IsNumeric also accepts forms
    ''' such as "2.5". If anything throws, the full path is returned.
    ''' </summary>
    Private Function GetBookMarkTitle(filePath As String)
        GetBookMarkTitle = filePath
        Try
            Dim fname As String = Path.GetFileNameWithoutExtension(filePath)

            If chkRemoveNumPrefix.Checked Then
                If fname.Contains(" ") Then
                    Dim words() As String = Split(fname, " ")
                    If IsNumeric(words(0).Trim) Then
                        words(0) = ""
                        fname = (Join(words, " ")).Trim
                    End If
                End If
            End If

            GetBookMarkTitle = fname
        Catch ex As Exception

        End Try

        Return GetBookMarkTitle
    End Function

    ''' <summary>
    ''' Gives the 1-based page at which filePath starts in the merged output. It adds up the page
    ''' counts in sub-item 3 of every row before the first row whose Tag matches the path, ignoring
    ''' case, then adds 1. If no row matches, the result is the total page count without the added
    ''' 1. A page count that is not a number stops the loop, and the sum reached so far is returned.
    ''' </summary>
    Private Function GetPageNo(filePath As String) As Integer
        'get page no of this current file
        GetPageNo = 0

        Try
            For Each obj As ListViewItem In ActiveListView.Items
                If obj.Tag.ToString.ToLower.Equals(filePath.ToLower) Then
                    GetPageNo = GetPageNo + 1
                    Exit For
                Else
                    GetPageNo = GetPageNo + CInt(obj.SubItems(3).Text)

                End If
            Next
        Catch ex As Exception

        End Try

        Return GetPageNo
    End Function

    ''' <summary>
    ''' Asks for confirmation only when IsLicensed is set and btnProfileSave is enabled, which marks
    ''' unsaved profile changes; answering No keeps the form open. When no profile is named, a typed
    ''' merge file name is cleared and the stored MergeFileName setting is emptied before the form
    ''' closes.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As System.EventArgs) Handles btnClose.Click

        Try

            If Not IsLicensed Then

            Else

                If btnProfileSave.Enabled Then
                    If MsgBox("You have unsaved changes to the profile """ & cboProfiles.Text.Trim & """." & vbNewLine &
                              "If you exit now, these changes will be lost." & vbNewLine & vbNewLine &
                              "Do you still wish to exit?",
                              MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2,
                              My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

            End If

            If cboProfiles.Text.Trim.Length = 0 And txtMergeFileName.Text.Trim.Length > 0 Then
                txtMergeFileName.Text = "" 'use default
                SetAppSetting("MergeFileName", "")
            End If

        Catch ex As Exception

        End Try

        Me.Close()

    End Sub

    ''' <summary>
    ''' Imports the files picked in the dialog. Each .msg file is replaced by a PDF, files whose
    ''' extension is not in losValidExtensions are passed over without a message, paths already in
    ''' the list are not added again, and every other file goes through LoadDocumentIntoList.
    ''' Failures are collected in skipped and shown together at the end. The button stays disabled
    ''' during the run because DoEvents lets other clicks be processed in the meantime.
    ''' </summary>
    Private Sub btnUploadFiles_Click(sender As Object, e As System.EventArgs) Handles btnUploadFiles.Click

        btnUploadFiles.Enabled = False

        Dim skipped As String = ""
        Dim countskipped As Integer = 0

        Dim countsuccess As Integer = 0

        Try
            BrowseForFiles.Title = "Select Source Documents" & IIf(Not IsLicensed, " (PDF Only)", "")

            BrowseForFiles.Multiselect = True
            BrowseForFiles.FileName = ""

            If IsLicensed Then
                ' Starting folder: the selected profile's DefaultImportFolder when a profile is
                ' selected and loaded and that folder is set; otherwise the stored
                ' DefaultImportFolder setting, and My Documents when that setting is missing.
                If cboProfiles.SelectedIndex <> -1 And cProfile IsNot Nothing Then

                    BrowseForFiles.InitialDirectory = cProfile.DefaultImportFolder
                    If String.IsNullOrEmpty(cProfile.DefaultImportFolder) Then
                        BrowseForFiles.InitialDirectory = GetAppSetting("DefaultImportFolder", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
                    End If

                Else

                    BrowseForFiles.InitialDirectory = GetAppSetting("DefaultImportFolder", My.Computer.FileSystem.SpecialDirectories.MyDocuments)

                End If

            Else

                BrowseForFiles.InitialDirectory = GetAppSetting("DefaultImportFolder", My.Computer.FileSystem.SpecialDirectories.MyDocuments)

            End If

            If IsLicensed Then
                BrowseForFiles.Filter = _
                    "Outlook Files|*.msg|PDF Files|*.pdf|Office Files|*.doc;*.docx;*.rtf|Images|*.png;*.jpg;*.jpeg;*.bmp|All Files|*.pdf;*.doc;*.docx;*.rtf;*.png;*.jpg;*.jpeg;*.bmp;*.msg"
            Else
                BrowseForFiles.Filter = _
                    "PDF Files|*.pdf"
            End If

            If Not IsLicensed Then
                BrowseForFiles.FilterIndex = 1
            Else
                ' FilterIndex counts from 1, so 5 selects the last entry, "All Files", which
                ' combines every accepted extension.
                BrowseForFiles.FilterIndex = 5
            End If

            ' With these settings the dialog accepts names without checking them. A file that does
            ' not exist is counted as skipped whenever LoadDocumentIntoList returns Nothing for
            ' it.
            BrowseForFiles.ValidateNames = False
            BrowseForFiles.CheckFileExists = False
            BrowseForFiles.CheckPathExists = True

            If (BrowseForFiles.ShowDialog = Windows.Forms.DialogResult.OK) Then

                Me.Cursor = Cursors.WaitCursor
                Me.Focus()


                slMerge.Text = "Importing " & BrowseForFiles.FileNames.Count & " files. Please wait"
                Application.DoEvents()

                Dim newDefFolder As String = Nothing

                ' getting last viewed directory and save it for next time
                newDefFolder = Path.GetDirectoryName(BrowseForFiles.FileNames(0))
                ' The folder of the first selected file becomes the next default. CanSave is set
                ' only when that folder differs from the profile's current one.
                SetAppSetting("DefaultImportFolder", newDefFolder)

                If Not cProfile Is Nothing Then

                    If Not newDefFolder.Equals(cProfile.DefaultImportFolder) Then
                        CanSave = True
                    End If

                    cProfile.DefaultImportFolder = newDefFolder

                End If

                ActiveListView.BeginUpdate()

                For Each FileName In BrowseForFiles.FileNames

                    Dim extension As String = Path.GetExtension(FileName).ToLower

                    If IsLicensed Then

                        If extension.Equals(".msg") Then

                            ' Example: "D:\in\Letter.msg" becomes "D:\in\Letter.pdf". A PDF
                            ' already sitting beside the .msg file is used instead of converting
                            ' it again.
                            Dim pdfPath = Path.GetDirectoryName(FileName) & "\" & Path.GetFileNameWithoutExtension(FileName) & ".pdf"

                            If File.Exists(pdfPath) Then

                                FileName = pdfPath
                                extension = ".pdf"

                            Else

                                'outlook msg's must be converted into a pdf
                                If IsOutlookInstalled() Or True Then

                                    ' The session is created once and kept in MyRDOSession, so
                                    ' later .msg files in this run and in later runs reuse it. If
                                    ' no session can be obtained, the name keeps its .msg
                                    ' extension and the extension check below passes it over.
                                    If MyRDOSession Is Nothing Then
                                        MyRDOSession = GetRdoSession()
                                    End If

                                    If MyRDOSession IsNot Nothing Then
                                        ' ConvertOutlookMsgToPDF returns a path. If that path
                                        ' still ends in .msg, the conversion did not produce a
                                        ' PDF, and the file is counted as skipped.
                                        FileName = ConvertOutlookMsgToPDF(FileName)

                                        extension = Path.GetExtension(FileName).ToLower

                                        If extension.ToLower.Equals(".msg") Then
                                            'fail: it may be an Outlook .msg file
                                            countskipped = countskipped + 1
                                            ' Numbers are padded to two digits, so entry 3 reads
                                            ' "03. name" and entry 12 reads "12. name".
                                            skipped = skipped & countskipped.ToString.PadLeft(2, "0") & ". " & Path.GetFileName(FileName) & vbNewLine
                                        End If
                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' .msg is excluded even if losValidExtensions contains it, so an unconverted
                    ' message never reaches LoadDocumentIntoList.
                    If losValidExtensions.Contains(extension) And Not extension.Equals(".msg") Then

                        Dim addFile As Boolean = True

                        ' skip documents that are already in the list
                        If ActiveListView.Items.Count > 0 Then
                            ' Paths are compared in full, ignoring case, against each row's Tag. A
                            ' file selected twice, or already loaded earlier, therefore gets only
                            ' one row.
                            For Each itm As ListViewItem In ActiveListView.Items
                                If itm.Tag.ToString.ToLower.Equals(FileName.ToLower) Then
                                    addFile = False
                                End If
                            Next
                        End If

                        If addFile Then

                            slMerge.Text = "Importing """ & Path.GetFileName(FileName) & """ ..."
                            Application.DoEvents()

                            ' A Nothing result is numbered and listed in the same way as a failed
                            ' conversion.
                            Dim doc As ListViewItem = LoadDocumentIntoList(FileName)

                            If doc Is Nothing Then

                                countskipped = countskipped + 1
                                skipped = skipped & countskipped.ToString.PadLeft(2, "0") & ". " & Path.GetFileName(FileName) & vbNewLine

                            Else
                                CanSave = True
                                countsuccess = countsuccess + 1
                            End If

                        End If

                    Else
                        Console.WriteLine()
                    End If

                Next

                ActiveListView.EndUpdate()
                ActiveListView.Refresh()

                ' Selecting the first row raises SelectedIndexChanged, which fills the bookmark
                ' box for that row.
                If ActiveListView.SelectedItems.Count = 0 AndAlso ActiveListView.Items.Count > 0 Then
                    ActiveListView.Items.Item(0).Selected = True
                End If

                Console.WriteLine(ActiveListView.Items.Count)

                slMerge.Text = countsuccess & " file(s) were imported."
                Application.DoEvents()

            End If

        Catch ex As Exception

            ' After an error is shown, the steps below still re-enable the button, restore the
            ' cursor and report any files skipped before the error.
            MsgBox(ex.Message)

        End Try

        btnUploadFiles.Enabled = True

        Me.Cursor = Cursors.Default

        Status()

        ActiveListView.Focus()


        If Not String.IsNullOrEmpty(skipped) Then
            MsgBox("The following documents were not loaded and will thus NOT be included in your Merged PDF document:" & vbNewLine & vbNewLine & skipped & vbNewLine &
                   "These documents may contain passwords. Please remove any passwords that may prevent the document from being opened and try again.",
                   MsgBoxStyle.Exclamation,
                   My.Application.Info.Title)
        End If


    End Sub

    ''' <summary>
    ''' With exactly one row selected, its bookmark title (sub-item 1) is loaded into txtIndexText.
    ''' Any other selection count empties and disables the box and the Save button.
    ''' </summary>
    Private Sub ActiveListView_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ActiveListView.SelectedIndexChanged

        Try

            If ActiveListView.SelectedItems.Count = 1 Then

                ' Tag is set before Text because Tag holds the unedited title. When the Text
                ' assignment raises TextChanged, the two are already equal, so Save stays disabled
                ' and CanSave is not set.
                txtIndexText.Tag = ActiveListView.SelectedItems.Item(0).SubItems(1).Text
                Me.txtIndexText.Text = ActiveListView.SelectedItems.Item(0).SubItems(1).Text
                Me.txtIndexText.Enabled = True

                slMerge.Text = "Double-click a document in the list to open it."

            Else

                txtIndexText.Tag = ""
                Me.txtIndexText.Text = ""
                Me.txtIndexText.Enabled = False
                Me.btnSave.Enabled = False

                slMerge.Text = ""

            End If

        Catch ex As Exception

        End Try

        Status()

    End Sub

    Private Sub btnSave_Click(sender As Object, e As System.EventArgs) Handles btnSave.Click

        Try
            ' The trimmed text is written to the first selected row. Tag takes the text as typed,
            ' so the box now matches its baseline and both buttons turn off.
            ActiveListView.SelectedItems.Item(0).SubItems(1).Text = txtIndexText.Text.Trim

            txtIndexText.Tag = txtIndexText.Text

            btnSave.Enabled = False
            btnResetBookmark.Enabled = False

            Status()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtIndexText_TextChanged(sender As Object, e As System.EventArgs) Handles txtIndexText.TextChanged

        Try

            ' The Text is compared with the Tag baseline loaded by SelectedIndexChanged. Any
            ' difference sets CanSave, and CanSave stays set even if the edit is later undone.
            If txtIndexText.Text = txtIndexText.Tag Then
                btnSave.Enabled = False
                btnResetBookmark.Enabled = False
            Else
                CanSave = True
                btnSave.Enabled = True
                btnResetBookmark.Enabled = True
            End If

        Catch ex As Exception

        End Try

        Status()

    End Sub

    Private Sub txtMergeFileName_TextChanged(sender As Object, e As System.EventArgs) Handles txtMergeFileName.TextChanged
        CanSave = True
        Status()
    End Sub

    Private Sub txtMergePath_TextChanged(sender As Object, e As System.EventArgs) Handles txtMergePath.TextChanged

        Try
            ' While formloaded is False, changes only refresh Status. Afterwards, the path is
            ' stored as OutputPath only when that folder exists, but any non-empty text sets
            ' CanSave.
            If formloaded Then
                If txtMergePath.Text.Trim.Length > 0 Then
                    If My.Computer.FileSystem.DirectoryExists(txtMergePath.Text.Trim) Then
                        SetAppSetting("OutputPath", txtMergePath.Text.Trim)
                    End If
                    CanSave = True
                End If

            End If

            Status()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The dialog opens at the current output folder. The chosen folder is written to txtMergePath,
    ''' whose TextChanged handler stores it and sets CanSave.
    ''' </summary>
    Private Sub btnSelectFolder_Click(sender As Object, e As System.EventArgs) Handles btnSelectFolder.Click

        Try
            BrowseForFolder.Description = "Select Output Folder"
            BrowseForFolder.ShowNewFolderButton = True

            If txtMergePath.Text.Trim.Length > 0 Then
                BrowseForFolder.SelectedPath = txtMergePath.Text.Trim
                BrowseForFolder.Description = "Default: " & txtMergePath.Text.Trim
            End If

            If (BrowseForFolder.ShowDialog = Windows.Forms.DialogResult.OK) Then
                txtMergePath.Text = BrowseForFolder.SelectedPath
            End If

            Status()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds the output path and stops if an existing output file is still open elsewhere.
    ''' Otherwise it asks for confirmation, warning about an overwrite when the file exists. Each
    ''' row is turned by GetProcessedFile into a source paired with its bookmark title, in list
    ''' order, and MergeAndBookMarkPdfFiles writes the result, adding bookmarks unless
    ''' chkNoBookmarks is checked. Exit Try jumps to the closing steps, which clear the status text
    ''' and restore the cursor.
    ''' </summary>
    Private Sub btnMergePDF_Click(sender As Object, e As System.EventArgs) Handles btnMergePDF.Click

        Try
            slMerge.Text = DefaultStatusText

            Dim FilePath As String = txtMergePath.Text.Trim & "\" & txtMergeFileName.Text.Trim

            ' Any other extension gets ".pdf" appended: "Q3 pack" gives "Q3 pack.pdf", and
            ' "Q3.report" gives "Q3.report.pdf". The new name is also written back to the text
            ' box.
            If Not Path.GetExtension(FilePath).ToLower.Equals(".pdf") Then
                FilePath = FilePath & ".pdf"
                txtMergeFileName.Text = Path.GetFileName(FilePath)
            End If

            ' Check for locked files here
            If My.Computer.FileSystem.FileExists(FilePath) Then
                If IsFileOpen(New FileInfo(FilePath)) Then
                    MsgBox("Unable to initiate the Merge Process." & vbNewLine & vbNewLine &
                       "Please ensure that all occurences of the Merge file """ & txtMergeFileName.Text.Trim & """ have been closed and try again.",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                    Exit Try
                End If

                Dim createtime As String = Format(File.GetLastWriteTime(FilePath), "dd MMMM yyyy hh:mm:ss")

                If MsgBox("You are about to merge " & ActiveListView.Items.Count & " documents. The output PDF file dated " & createtime & " already exists in this folder!" & vbNewLine & vbNewLine _
                & "Do you wish to continue and override this Merged PDF Document?", MsgBoxStyle.Exclamation Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2,
                          My.Application.Info.ProductName) _
                = MsgBoxResult.No Then Exit Try

            Else

                If MsgBox("You are about to merge " & ActiveListView.Items.Count & " documents." & vbNewLine & vbNewLine & "Do you wish to continue and Merge?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.ProductName) _
                    = MsgBoxResult.No Then Exit Try

            End If

            Me.Cursor = Cursors.WaitCursor
            Me.Focus()

            slMerge.Text = "Processing " & ActiveListView.Items.Count & " documents ..."

            ' load and deep copy docs where specified
            Dim bookmarks As New List(Of String())

            ' The list order is the page order, so the pairs follow the same order that
            ' AutoNumberIndex used for the first-page numbers.
            For I = 0 To ActiveListView.Items.Count - 1

                Dim obj As ListViewItem
                obj = ActiveListView.Items(I)

                slMerge.Text = "Processing documents """ & Path.GetFileName(CStr(obj.Tag)) & """ ..."

                Dim src = GetProcessedFile(obj)

                bookmarks.Add({src, obj.SubItems(1).Text})

            Next

            ' A False result leads to the message asking the user to close the output file.
            If MergeAndBookMarkPdfFiles(FilePath, bookmarks, Not chkNoBookmarks.Checked, Me) Then

                ' The merged PDF opens in the shell's default viewer; where none can start, the
                ' steps below still run.
                Try
                    Process.Start(FilePath)
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try

                Application.DoEvents()

            Else

                MsgBox("Please ensure that all occurences of the file " & txtMergeFileName.Text.Trim & " have been closed and try again.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            End If

            ' The file name is stored whether or not the merge succeeded.
            SetAppSetting("MergeFileName", txtMergeFileName.Text)

            ActiveListView.Focus()

            Status()

            ' tell windows
            Application.DoEvents()

            ActivateBrowser()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.ProductName)
        End Try

        slMerge.Text = ""

        Me.Cursor = Cursors.Default
        Me.Focus()

    End Sub

    ''' <summary>
    ''' SetPlaceHolder is given the hint text each time the file-name box loses focus.
    ''' </summary>
    Private Sub txtMergeFileName_Leave(sender As Object, e As System.EventArgs) Handles txtMergeFileName.Leave

        Try
            SetPlaceHolder(txtMergeFileName, "F6 - Default Folder Name")
        Catch ex As Exception

        End Try

    End Sub

End Class
