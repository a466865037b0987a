' Handles the merge form's list commands and startup. Rows in ActiveListView keep a file path in
' Tag and an editable title in SubItems(1). The handlers move, remove and re-case selected rows,
' import a folder (turning Outlook .msg files into PDFs with Redemption and Aspose.Words), react
' to the form being shown and map shortcut keys. Handlers that change the list set CanSave, and
' most finish with Status(). Structural changes are followed by AutoNumberIndex(). The move
' handlers hold NoEvents True while rows are shuffled and clear it in Finally, even when an
' exception is swallowed.
Imports System.IO
Imports System.Media
Imports System.Runtime.InteropServices

Imports Aspose.Words
Imports Aspose.Words.Saving
Imports Aspose.Words.Tables
Imports Microsoft.VisualBasic.Devices

Imports SKGL
Imports Redemption

Partial Public Class frmMerge
    Inherits System.Windows.Forms.Form

    ' milliseconds that the app should wait before user if inactive.

    Private Sub btnMoveUp_Click(sender As Object, e As EventArgs) Handles btnMoveUp.Click
        ' Indexes are captured before any row moves because each item's Index changes as rows are
        ' removed and reinserted; they are used afterwards to reselect the moved rows one position
        ' higher.
        Dim indexes As List(Of Int32)

        Try
            CanSave = True
            NoEvents = True

            indexes = (From item As ListViewItem In ActiveListView.SelectedItems Select item.Index).ToList
            ActiveListView.BeginUpdate()

            ' Each selected row is removed and reinserted one slot above its old index, so a block
            ' keeps its order; for example, selected rows 2 and 3 end up at 1 and 2.
            For Each item In ActiveListView.SelectedItems
                Dim index = item.Index - 1
                ActiveListView.Items.Remove(item)
                ActiveListView.Items.Insert(index, item)

            Next
            ActiveListView.EndUpdate()
            'Refresh the index here
            AutoNumberIndex()

            ' The old selection is cleared and rebuilt from the captured indexes minus one, so the
            ' same items stay selected in their new places.
            ActiveListView.SelectedItems.Clear()
            For Each i In indexes
                ActiveListView.Items(i - 1).Selected = True
            Next
            ' The first selected row is scrolled into view and given focus, so the top of the
            ' moved block stays visible.
            ActiveListView.EnsureVisible(ActiveListView.SelectedItems(0).Index)
            ActiveListView.FocusedItem = ActiveListView.SelectedItems(0)
            ActiveListView.Focus()
        Catch ex As Exception
        Finally
            NoEvents = False
        End Try
        ' Status runs after the Try block whether or not the move completed.
        Status()
        ActiveListView.Focus()
        ActiveListView.Refresh()
    End Sub

    Private Sub btnMoveDown_Click(sender As Object, e As EventArgs) Handles btnMoveDown.Click
        Dim indexes As List(Of Int32)

        Try
            CanSave = True
            NoEvents = True

            ' Indexes are taken highest first, so a row is never moved into a slot that a lower
            ' row still has to leave. For example, with rows 3 and 4 selected, 4 moves to 5 and
            ' then 3 moves to 4. In ascending order, row 3 would go to 4 and Items(4) would then
            ' pick up that same item again.
            indexes = ActiveListView.SelectedItems.Cast(Of ListViewItem).Select(Function(item) item.Index).OrderByDescending(Function(i) i).ToList
            ActiveListView.BeginUpdate()
            For Each index In indexes
                Dim item As ListViewItem = ActiveListView.Items(index)
                ActiveListView.Items.Remove(item)
                ' After the Remove, the row below shifts up into index, so inserting at index + 1
                ' puts the item just after that row.
                ActiveListView.Items.Insert(index + 1, item)
            Next
            ActiveListView.EndUpdate()
            'Refresh the index here
            AutoNumberIndex()


            ' Reselection is wrapped in Begin/EndUpdate so the list repaints once, with each
            ' captured index shifted down by one.
            ActiveListView.BeginUpdate()
            ActiveListView.SelectedItems.Clear()
            For Each i In indexes
                ActiveListView.Items(i + 1).Selected = True
            Next

            ' The last selected row is scrolled into view so the bottom of the moved block is
            ' visible, and then focus goes back to the first selected row.
            ActiveListView.EnsureVisible(ActiveListView.SelectedItems(ActiveListView.SelectedItems.Count - 1).Index)
            ActiveListView.FocusedItem = ActiveListView.SelectedItems(ActiveListView.SelectedItems.Count - 1)
            ActiveListView.FocusedItem = ActiveListView.SelectedItems(0)
            ActiveListView.Focus()
            ActiveListView.EndUpdate()

            ActiveListView.Refresh()
        Catch ex As Exception
            Console.WriteLine()
        Finally
            NoEvents = False
        End Try
        Status()
    End Sub


    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        Try
            ' DefaultButton2 makes No the default answer, so pressing Enter does not remove
            ' anything.
            If MsgBox("Continue and remove selected files from the list?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, My.Application.Info.ProductName) = MsgBoxResult.Yes Then
                CanSave = True
                DeleteFiles()
                AutoNumberIndex()
            End If
        Catch ex As Exception
            'Do nothing
        End Try
        Status()
    End Sub

    ''' <summary>
    ''' Removes the selected rows in two passes. First it collects their Tag paths. Then, for each
    ''' path, it removes the first still-selected row whose Tag matches. The inner loop exits right
    ''' after a removal because Remove changes the SelectedItems collection being enumerated.
    ''' Duplicate paths are handled because each collected entry removes one row.
    ''' </summary>
    Private Sub DeleteFiles()
        Dim files As List(Of String)
        Try
            Dim finfo As ListViewItem
            files = New List(Of String)
            For Each finfo In ActiveListView.SelectedItems
                files.Add(finfo.Tag)
            Next
            For Each fileName As String In files
                For Each Entry As ListViewItem In ActiveListView.SelectedItems
                    If Entry.Tag = fileName Then
                        Entry.Remove()
                        Exit For
                    End If
                Next
            Next

        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Imports every top-level file in a chosen folder into ActiveListView. It counts successes for
    ''' the status bar and builds a numbered list of failures, which is shown once at the end.
    ''' </summary>
    Private Sub btnUploadFolders_Click(sender As Object, e As EventArgs) Handles btnUploadFolders.Click
        Dim selectedFolder As String
        Dim FilesNotLoaded As String = ""

        Dim TotalFailed As Integer = 0
        Dim TotalLoaded As Integer = 0

        btnUploadFolders.Enabled = False
        Try
            BrowseForFolder.Description = "Load Documents from Folder"
            BrowseForFolder.ShowNewFolderButton = False
            ' Choosing the start folder: when licensed and a profile is selected, the profile's
            ' DefaultImportFolder is used, falling back to the DefaultImportFolder app setting if
            ' that is empty. In every other case the app setting is used, defaulting to My
            ' Documents.
            If IsLicensed Then
                If cboProfiles.SelectedIndex <> -1 And Not cProfile Is Nothing Then
                    BrowseForFolder.SelectedPath = cProfile.DefaultImportFolder
                    If String.IsNullOrEmpty(cProfile.DefaultImportFolder) Then
                        BrowseForFolder.SelectedPath = GetAppSetting("DefaultImportFolder", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
                    End If

                Else
                    BrowseForFolder.SelectedPath = GetAppSetting("DefaultImportFolder", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
                End If
            Else
                BrowseForFolder.SelectedPath = GetAppSetting("DefaultImportFolder", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
            End If

            ' The dialog's description is replaced with the starting path, so it shows where
            ' browsing begins.
            BrowseForFolder.Description = BrowseForFolder.SelectedPath
            If BrowseForFolder.ShowDialog = DialogResult.OK Then
                selectedFolder = BrowseForFolder.SelectedPath

                ' The chosen folder is always saved as the app default. It is copied into the
                ' current profile too, but the profile is only marked as needing a save when the
                ' folder actually changed.
                SetAppSetting("DefaultImportFolder", selectedFolder)
                If Not cProfile Is Nothing Then
                    If Not selectedFolder.Equals(cProfile.DefaultImportFolder) Then
                        CanSave = True
                    End If
                    cProfile.DefaultImportFolder = selectedFolder
                End If

                Dim fileNames As List(Of String)
                ' GetFiles here lists only the folder's top level. Sorting case-insensitively by
                ' full path fixes the order in which files are appended to the list.
                fileNames = My.Computer.FileSystem.GetFiles(selectedFolder).OrderBy(Function(f) f, StringComparer.OrdinalIgnoreCase).ToList
                If Not IsLicensed Then
                    ' Unlicensed use keeps only .pdf files, so the .msg conversion below never
                    ' runs for it.
                    fileNames.RemoveAll(Function(f) Not Path.GetExtension(f).ToLower.Equals(".pdf"))
                End If
                Me.Cursor = Cursors.WaitCursor
                Me.Focus()

                slMerge.Text = "Importing " & fileNames.Count & " files. Please wait"
                ' DoEvents lets the status text paint before the long loop starts.
                Application.DoEvents()

                ActiveListView.BeginUpdate()
                For Each nextFile In fileNames
                    Dim nextExt As String = Path.GetExtension(nextFile).ToLower
                    If IsLicensed Then
                        ' A .msg file is replaced by a PDF of the same name in the same folder. If
                        ' that PDF already exists it is used directly. Otherwise conversion is
                        ' tried, but only when Outlook is installed and an RDO session can be
                        ' created; that session is made once and reused for later files.
                        If nextExt.Equals(".msg") Then
                            Dim saveAsPDF As String = Path.GetDirectoryName(nextFile) + "\" + Path.GetFileNameWithoutExtension(nextFile) + ".pdf"

                            If Not File.Exists(saveAsPDF) Then
                                If IsOutlookInstalled() Then
                                    If MyRDOSession Is Nothing Then
                                        MyRDOSession = GetRdoSession()
                                    End If
                                    If Not MyRDOSession Is Nothing Then
                                        nextFile = ConvertOutlookMsgToPDF(nextFile)
                                        nextExt = Path.GetExtension(nextFile).ToLower
                                        ' ConvertOutlookMsgToPDF returns the original path when it
                                        ' fails, so a path still ending in .msg means the
                                        ' conversion failed and is recorded as a failure.
                                        If nextExt.ToLower.Equals(".msg") Then
                                            TotalFailed += 1
                                            ' Failures are numbered with two digits, for example
                                            ' "01. Letter.msg", one per line for the final message
                                            ' box.
                                            FilesNotLoaded += TotalFailed.ToString.PadLeft(2, "0"c) + ". " + Path.GetFileName(nextFile) + vbCrLf
                                        End If
                                    End If
                                End If
                            Else
                                nextFile = saveAsPDF
                                nextExt = ".pdf"
                            End If
                        End If
                    End If

                    ' Only extensions in losValidExtensions are imported. A .msg that could not be
                    ' converted, or was skipped because Outlook or a session was unavailable, is
                    ' left out here.
                    If (losValidExtensions.Contains(nextExt) And (Not nextExt.Equals(".msg"))) Then
                        slMerge.Text = "Importing " + ControlChars.Quote + Path.GetFileName(nextFile) + ControlChars.Quote + " ..."
                        Application.DoEvents()

                        Dim addFile As Boolean = True
                        ' The duplicate check compares lowercased Tag paths, so a file already in
                        ' the list is skipped silently and is counted as neither loaded nor
                        ' failed.
                        If ActiveListView.Items.Count > 0 Then
                            For Each itm As ListViewItem In ActiveListView.Items
                                If itm.Tag.ToString.ToLower.Equals(nextFile.ToLower) Then
                                    addFile = False
                                End If
                            Next
                        End If
                        If addFile Then
                            ' LoadDocumentIntoList returns Nothing when a document cannot be
                            ' loaded; that file is then added to the failure list instead of the
                            ' list view.
                            Dim newItem As ListViewItem = LoadDocumentIntoList(nextFile)
                            If newItem Is Nothing Then
                                TotalFailed += 1
                                FilesNotLoaded += TotalFailed.ToString.PadLeft(2, "0"c) + ". " + Path.GetFileName(nextFile) + vbCrLf
                            Else
                                CanSave = True
                                TotalLoaded += 1
                            End If
                        End If
                    Else
                        Console.WriteLine()
                    End If
                Next

                ActiveListView.EndUpdate()
                ActiveListView.Refresh()
                ' If nothing ended up selected, the first row is selected so the list has a
                ' current item.
                If ActiveListView.SelectedItems.Count = 0 AndAlso ActiveListView.Items.Count > 0 Then
                    ActiveListView.Items.Item(0).Selected = True
                End If


                slMerge.Text = TotalLoaded & " file(s) were imported."
                Application.DoEvents()
            End If

        Catch ex As Exception
            'Do nothing
        End Try
        ' These steps sit outside the Try, so the button, status and cursor are restored even if
        ' the import threw.
        btnUploadFolders.Enabled = True
        Status()

        Me.Cursor = Cursors.Default
        Me.Focus()
        ' The failure list is shown only when at least one file failed. It also covers .msg files
        ' that could not be converted.
        If Not String.IsNullOrEmpty(FilesNotLoaded) Then
            MsgBox("The following documents were not loaded and will thus NOT be included in your Merged PDF document:" + vbCrLf + vbCrLf + FilesNotLoaded + vbCrLf + "These documents may contain passwords, or may be corrupted. Please remove any passwords that may prevent the document from being opened and try again.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        End If

    End Sub

    ''' <summary>
    ''' The result is set to the input path first, so any exception returns the .msg path and the
    ''' caller can see the failure from the extension. On success, the mail is saved as MHTML in
    ''' MyTempFolder, loaded into Aspose.Words, laid out on A4 portrait with 10-point left, top and
    ''' right margins, and saved as a PDF beside the .msg.
    ''' </summary>
    Private Function ConvertOutlookMsgToPDF(ByVal msgFile As String) As String
        ConvertOutlookMsgToPDF = msgFile
        Try
            Dim tempHTML As String = MyTempFolder + "\" + Path.GetFileNameWithoutExtension(msgFile) + ".html"
            Dim msg As Redemption.RDOMail
            msg = MyRDOSession.GetMessageFromMsgFile(msgFile)
            msg.DownloadPictures = True
            msg.SaveAs(tempHTML, Redemption.rdoSaveAsType.olMHTML)
            msg = Nothing


            Dim saveAsPDF As String = Path.GetDirectoryName(msgFile) + "\" + Path.GetFileNameWithoutExtension(msgFile) + ".pdf"
            Dim lo As Aspose.Words.LoadOptions = New LoadOptions()
            lo.LoadFormat = Aspose.Words.LoadFormat.Mhtml
            Dim wd As Aspose.Words.Document = New Aspose.Words.Document(tempHTML, lo)
            wd.UpdateTableLayout()
            Dim db As Aspose.Words.DocumentBuilder = New Aspose.Words.DocumentBuilder(wd)
            db.PageSetup.PaperSize = Aspose.Words.PaperSize.A4
            db.PageSetup.LeftMargin = 10
            db.PageSetup.TopMargin = 10
            db.PageSetup.RightMargin = 10
            db.PageSetup.Orientation = Aspose.Words.Orientation.Portrait
            ' Only the first table found anywhere in the document (deep search, index 0) is
            ' auto-fitted to the window width.
            Dim docTable As Table = wd.GetChild(NodeType.Table, 0, True)
            If Not docTable Is Nothing Then
                docTable.AllowAutoFit = True
                docTable.AutoFit(AutoFitBehavior.AutoFitToWindow)
            End If
            Try
                'Scale images so they will not exceed the page area.
                Dim pageWidth As Double = db.PageSetup.PageWidth

                ' Find all shapes in the child nodes of the document.
                Dim childShapes = wd.GetChildNodes(NodeType.Shape, True)

                For Each shape As Aspose.Words.Drawing.Shape In childShapes
                    ' Check if the current shape is an image and if it is inline.
                    If shape.ShapeType = Aspose.Words.Drawing.ShapeType.Image And shape.IsInline Then
                        ' Process to scale down and fit the image into the page area 
                        ' if it overlaps page margins.
                        If shape.Width > pageWidth Then
                            ' Locking the aspect ratio makes the height shrink in proportion when
                            ' Width is reduced below.
                            shape.AspectRatioLocked = True

                            Dim shapeLeftIndent As Double = CType(shape.ParentNode, Paragraph).ParagraphFormat.LeftIndent
                            Dim marginLeft As Double = db.PageSetup.LeftMargin
                            Dim marginRight As Double = db.PageSetup.RightMargin

                            Dim distanceLeft As Integer = shape.DistanceLeft
                            Dim width As Double = shape.Width

                            ' The available width is the page width minus both margins, the
                            ' paragraph's left indent and the shape's left distance. For example,
                            ' A4 is about 595.3 points wide; with 10-point margins and no indent
                            ' or distance, a wide image is cut to about 575.3 points.
                            Dim newWidth As Double = pageWidth - (marginLeft + marginRight + shapeLeftIndent + distanceLeft)

                            shape.Width = newWidth
                        End If
                    End If
                Next

            Catch fitImage As Exception
                ' A failure while scaling images is reported in a message box, but the document is
                ' still saved to PDF.
                MsgBox(fitImage.Message)
            End Try


            wd.Save(saveAsPDF, Aspose.Words.SaveFormat.Pdf)
            wd = Nothing
            db = Nothing
            ' The PDF path is returned only after the save has succeeded.
            ConvertOutlookMsgToPDF = saveAsPDF
        Catch ex As Exception
            'do nothing
        End Try
    End Function


    Private Sub btnOpenPDF_Click(sender As Object, e As EventArgs) Handles btnOpenPDF.Click
        Try

            ' The output path is the folder and file-name text boxes joined with a backslash.
            ' Process.Start opens it with whatever the shell associates with it, and any error is
            ' ignored.
            Dim pdfFile As String = txtMergePath.Text.Trim + "\" + txtMergeFileName.Text.Trim
            System.Diagnostics.Process.Start(pdfFile)

        Catch ex As Exception
            'Do nothing
        End Try

    End Sub


    Private Sub btnProperCase_Click(sender As Object, e As EventArgs) Handles btnProperCase.Click
        Try
            '* Changes the case of the selected items to ProperCase.

            ActiveListView.BeginUpdate()
            CanSave = True

            For Each entry In ActiveListView.SelectedItems
                ' ProperCase capitalizes the first letter of each word and lowercases the rest, so
                ' "ANNUAL report" becomes "Annual Report".
                entry.SubItems(1).Text = StrConv(entry.SubItems(1).Text, VbStrConv.ProperCase)
            Next

            ActiveListView.EndUpdate()
            ActiveListView.Select()
        Catch ex As Exception
            'Do nothing 
        End Try
        Status()
    End Sub

    Private Sub btnUpperCase_Click(sender As Object, e As EventArgs) Handles btnUpperCase.Click
        Try
            CanSave = True
            ActiveListView.BeginUpdate()

            For Each entry In ActiveListView.SelectedItems
                entry.SubItems(1).Text = entry.SubItems(1).Text.ToUpper
            Next

            ActiveListView.EndUpdate()
            ActiveListView.Select()
        Catch ex As Exception
            'Do nothing
        End Try
        Status()

    End Sub

    Private Sub btnResetCase_Click(sender As Object, e As EventArgs) Handles btnResetCase.Click
        CanSave = True
        Try
            ActiveListView.BeginUpdate()
            For Each entry In ActiveListView.SelectedItems
                ' The title is rebuilt from the row's file path by GetBookMarkTitle, which
                ' discards any manual edits or case changes.
                entry.SubItems(1).Text = GetBookMarkTitle(entry.tag)

            Next

            ActiveListView.EndUpdate()
            ActiveListView.Select()
        Catch ex As Exception
            'Do nothing
        End Try
        Status()
    End Sub

    Private Sub frmMerge_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            txtMergeFileName.Select()

            ' formloaded is set before the saved profile is selected, so code that checks it
            ' treats that selection as happening on a loaded form.
            formloaded = True

            Application.DoEvents()

            If chkAutoLoadLastProfile.Checked And IsLicensed Then
                If cboProfiles.Items.Count > 0 Then
                    Dim LastProfile As String = GetAppSetting("LastProfile", "")
                    If Not String.IsNullOrEmpty(LastProfile) Then
                        Dim LastProfileIndex As Integer = cboProfiles.Items.IndexOf(LastProfile)
                        ' The profile is only reselected when it is found and differs from the
                        ' current selection, which avoids a redundant SelectedIndex change.
                        If Not LastProfileIndex = -1 And Not LastProfileIndex = cboProfiles.SelectedIndex Then
                            cboProfiles.SelectedIndex = LastProfileIndex
                        End If
                    End If
                End If
            End If

            ' The idle timer starts only for a positive IdleTimerValue, used as its interval in
            ' milliseconds. Its tick handler is still called once directly either way.
            If IdleTimerValue > 0 Then
                _inactiveTimeRetriever = New cIdleTimeStool()
                tmrIdle.Interval = IdleTimerValue
                tmrIdle.Enabled = True
            End If
            tmrIdle_Tick(Nothing, Nothing)

            If Not IsLicensed Then
                btnUploadFiles.Select()
            End If

            If Not cAlert Is Nothing Then
                ShowActiveAlert()
            End If

            If IsLicensed And NewStartup Then
                MsgBox("Congratulations. You have qualified for a free upgrade of " + My.Application.Info.ProductName + " to the PRO Version." + vbCrLf + vbCrLf + "The license key has already been assigned to your product. See Account Information for further details." + vbCrLf + vbCrLf + "For further assistance, see our support email address below.", MsgBoxStyle.Information, My.Application.Info.Title)
            End If
        Catch ex As Exception
            'Do nothing
        End Try

    End Sub

    Private Sub ShowActiveAlert()
        Try
            Application.DoEvents()
            Dim adv As Advertiser
            ' The advertiser is matched by its lowercased email against cAlert.Advertiser as
            ' stored. If none matches on a new startup, a placeholder advertiser with a fixed
            ' company name is used so the alert can still show.
            adv = losAdvertisers.Find(Function(a) a.EmailAddress.ToLower.Equals(cAlert.Advertiser))
            If adv Is Nothing And NewStartup Then
                adv = New Advertiser
                adv.CompanyName = "Contoso Tools - A BRANCH OF NORTHWIND"
            End If
            If Not adv Is Nothing Then
                Dim frm As New frmAlert
                Dim HeaderText As String = cAlert.Header
                ' A blank alert header falls back to the advertiser's company name.
                If String.IsNullOrWhiteSpace(HeaderText) Then
                    HeaderText = adv.CompanyName
                End If
                frm.AlertHeader = HeaderText
                frm.AlertCaption = cAlert.Caption
                frm.AlertText = cAlert.AlertText
                frm.htmlData = cAlert.htmlData
                ' Stored as it is shown, so the alert is shown once.
                SetAppSetting("LastAlertID", cAlert.ID)
                frm.ShowDialog()
                frm.Dispose()
                frm = Nothing

                ' After the dialog closes, the Show Alerts checkbox is reloaded from settings
                ' (default True).
                chkShowAlerts.Checked = GetAppSetting("ShowAlerts", True)
            End If
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Keys handled here return True, which stops further processing of the key. Unlisted keys go
    ''' to the base class, and any exception also ends with True.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try

            Select Case keyData
                Case Keys.F1
                    If wbInfo.Visible = False Then
                        wbInfo.Visible = True
                    Else
                        wbInfo.Visible = False
                    End If
                ' F2 and Ctrl+S both trigger Save, but only while the save button is enabled.
                Case Keys.F2, Keys.Control Or Keys.S
                    If btnProfileSave.Enabled Then
                        btnProfileSave.PerformClick()
                    End If
                Case Keys.F3
                    If btnClear.Enabled Then
                        btnClear.PerformClick()
                    End If
                Case Keys.F6
                    ' In VB, And binds tighter than Or, so this runs when the file name is blank,
                    ' or when the profile name is blank and the app is licensed.
                    If txtMergeFileName.Text.Trim.Length = 0 Or cboProfiles.Text.Trim.Length = 0 And IsLicensed Then
                        Dim fpath As String = GetAppSetting("DefaultImportFolder", "")
                        If Not String.IsNullOrEmpty(fpath) Then
                            ' The last segment of the default import folder becomes the suggested
                            ' name. For example, "C:\Docs\Invoices" fills in "Invoices.PDF" and
                            ' the profile name "Invoices". A trailing separator leaves an empty
                            ' last segment, giving just ".PDF".
                            Dim paths() As String = Split(fpath.Replace("/", "\"), "\") ' dialogs on Linux give "/" paths
                            If paths.Count > 0 Then
                                If txtMergeFileName.Text.Trim.Length = 0 Then
                                    fpath = paths(paths.Count - 1).Trim + ".PDF"
                                    txtMergeFileName.Text = fpath
                                End If
                                If IsLicensed Then
                                    If cboProfiles.Text.Trim.Length = 0 Then
                                        fpath = paths(paths.Count - 1).Trim
                                        cboProfiles.Text = fpath
                                    End If
                                End If
                            End If
                        End If
                    End If
                ' F11 minimizes only from the Normal state; a maximized window is left as it is.
                Case Keys.F11
                    If Me.WindowState = FormWindowState.Normal Then
                        Me.WindowState = FormWindowState.Minimized
                    End If
                Case Keys.F12
                    btnAccount.PerformClick()
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select


        Catch ex As Exception
            'swallow exceptions...
        End Try
        Return True
    End Function

End Class
