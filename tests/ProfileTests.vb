''' <summary>
''' PRO profiles: named layouts saved, loaded, auto-loaded and deleted, behind the licence check
''' (OpenPro).
''' </summary>
Public Class ProfileTests
    ''' <summary>
    ''' The page counts are 2, 1 and 3, so a row's start page shows whether the rows before it were
    ''' counted.
    ''' </summary>
    Private ReadOnly docs As String = TestFolder("profile")
    Private ReadOnly alpha As String = MakePdf(docs & "/Alpha.pdf", 2, 500)
    Private ReadOnly beta As String = MakePdf(docs & "/Beta.pdf", 1, 600)
    Private ReadOnly gamma As String = MakePdf(docs & "/Gamma.pdf", 3, 700)

    Public Sub New()
        Fresh()
    End Sub

    ''' <summary>
    ''' Loads the three PDFs, retitles the first, turns the third and saves it all as "Hearing".
    ''' </summary>
    Private Function SaveHearing(dialogs As Dialogs) As frmMerge
        ' Typing a profile name enables the profile save button. Ctrl+S, sent through
        ' ProcessCmdKey, then saves the retitled, rotated layout together with the output path and
        ' file name.
        Dim f As frmMerge = OpenPro()
        dialogs.Answer("file:" & String.Join("|", {alpha, beta, gamma}))
        f.btnUploadFiles.PerformClick()
        f.ActiveListView.SelectedItems.Clear()
        f.ActiveListView.Items(0).Selected = True
        f.txtIndexText.Text = "Founding affidavit"
        f.btnSave.PerformClick()
        f.ActiveListView.SelectedItems.Clear()
        f.ActiveListView.Items(2).Selected = True
        f.btnRotate90.PerformClick()
        f.txtMergePath.Text = docs
        f.txtMergeFileName.Text = "Hearing.pdf"
        f.cboProfiles.Text = "Hearing"
        Assert.True(f.btnProfileSave.Enabled)
        Run(f, "ProcessCmdKey", New Message(), Keys.Control Or Keys.S)
        Return f
    End Function

    <Fact>
    Public Sub SaveWritesTheLayoutAndIsOfferedAgainOnlyAfterAChange()
        Using dialogs As New Dialogs()
            Dim f As frmMerge = SaveHearing(dialogs)
            Assert.False(f.btnProfileSave.Enabled)
            ' The profile is stored as "<name>.xml" in MyProfilesFolder. Each Files entry holds
            ' the path, the title and the rotation, in that order.
            Dim saved As Profile = File.ReadAllText(MyProfilesFolder & "\Hearing.xml").DeSerializeFromXML(GetType(Profile))
            Assert.Equal({alpha, beta, gamma}, saved.Files.Select(Function(x) x(0)))
            Assert.Equal({"Founding affidavit", "Beta", "Gamma"}, saved.Files.Select(Function(x) x(1)))
            Assert.Equal({"0°", "0°", "90°"}, saved.Files.Select(Function(x) x(2)))
            Assert.Equal("Hearing.pdf", saved.MergeFileName)
            Assert.Equal(docs, saved.OutputPath)
            Assert.Equal(docs, saved.DefaultImportFolder)
            Assert.True(saved.NoBookmarks)
            Assert.Contains("Hearing", f.cboProfiles.Items.Cast(Of String))

            f.chkNoBookmarks.Checked = False
            Assert.True(f.btnProfileSave.Enabled)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAProfileBringsTheLayoutBackAndMarksMissingDocuments()
        Using dialogs As New Dialogs()
            Dim f As frmMerge = SaveHearing(dialogs)
            Run(f, "ProcessCmdKey", New Message(), Keys.F3)
            Assert.Empty(f.ActiveListView.Items)
            Assert.Equal("", f.cboProfiles.Text)
            f.txtMergeFileName.Text = "Other.pdf"
            File.Delete(beta)

            f.cboProfiles.SelectedItem = "Hearing"
            Dim r As List(Of String()) = Rows(f)
            Assert.Equal({"Founding affidavit", "Beta", "Gamma"}, r.Select(Function(x) x(1)))
            Assert.Equal({"0°", "0°", "90°"}, r.Select(Function(x) x(5)))
            ' Start pages are 1, 3 and 3. The missing Beta counts as no pages, so Gamma also
            ' starts at 1 + 2 = 3, and Beta's row gets the invalid colour.
            Assert.Equal({"1", "3", "3"}, r.Select(Function(x) x(4)))
            Assert.Equal(f.InvalidDocumentBackColor, f.ActiveListView.Items(1).BackColor)
            Assert.NotEqual(f.InvalidDocumentBackColor, f.ActiveListView.Items(0).BackColor)
            ' The profile's file name replaces "Other.pdf". The profile is recorded as
            ' LastProfile, and since the reloaded layout is unchanged, saving is disabled while
            ' deleting is enabled.
            Assert.Equal("Hearing.pdf", f.txtMergeFileName.Text)
            Assert.Equal("Hearing", f.ActiveProfile)
            Assert.Equal("Hearing", GetAppSetting("LastProfile", ""))
            Assert.False(f.btnProfileSave.Enabled)
            Assert.True(f.btnProfileDelete.Enabled)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub NextStartLoadsTheLastProfileOnlyWhileAutoLoadIsTicked()
        Using dialogs As New Dialogs()
            SaveHearing(dialogs).btnClose.PerformClick()
            Dim second As frmMerge = OpenPro()
            Assert.Equal("Hearing", second.cboProfiles.Text)
            Assert.Equal(3, second.ActiveListView.Items.Count)
            second.chkAutoLoadLastProfile.Checked = False
            dialogs.Answer("Yes")
            second.btnClose.PerformClick()
            Assert.Contains("unsaved changes", dialogs.Messages.Last)

            ' The third start loads nothing and shows the box still unticked, so the choice made
            ' before "Yes" carried over.
            Dim third As frmMerge = OpenPro()
            Assert.Empty(third.ActiveListView.Items)
            Assert.False(third.chkAutoLoadLastProfile.Checked)
            third.Close()
            Assert.Empty(dialogs.Unanswered)
        End Using
    End Sub

    <Fact>
    Public Sub CloseAsksAboutUnsavedChanges()
        Using dialogs As New Dialogs()
            ' The main window as Sub Main shows it (modal), with an unsaved profile change; No
            ' keeps it open, from Close and from Esc alike.
            dialogs.Answer(Sub(main)
                               IsLicensed = True
                               CType(main, frmMerge).LoadApplicationDefaults()
                               CType(main, frmMerge).cboProfiles.Text = "Hearing"
                               Dialogs.Press(main, "Close")
                           End Sub)
            dialogs.Answer("No")
            dialogs.Answer(Sub(main) main.BeginInvoke(New MethodInvoker(Sub() Run(main, "ProcessDialogKey", Keys.Escape))))
            dialogs.Answer("No")
            dialogs.Answer(Sub(main) Dialogs.Press(main, "Close"))
            dialogs.Answer("Yes")
            modMerge.Main()
            Assert.Equal(3, dialogs.Messages.Where(Function(m) m.Contains("unsaved changes to the profile ""Hearing""")).Count)
            Assert.Empty(dialogs.Unanswered)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheProfileAfterAsking()
        Using dialogs As New Dialogs()
            Dim f As frmMerge = SaveHearing(dialogs)
            dialogs.Answer("No")
            f.btnProfileDelete.PerformClick()
            Assert.True(File.Exists(MyProfilesFolder & "\Hearing.xml"))
            dialogs.Answer("Yes")
            f.btnProfileDelete.PerformClick()
            Assert.False(File.Exists(MyProfilesFolder & "\Hearing.xml"))
            Assert.Empty(f.cboProfiles.Items)
            Assert.False(f.btnProfileDelete.Enabled)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ProfileNameWithoutASavedFileIsReportedAndNotDeletable()
        Using dialogs As New Dialogs()
            Dim f As frmMerge = SaveHearing(dialogs)
            File.Delete(MyProfilesFolder & "\Hearing.xml")
            Run(f, "ProcessCmdKey", New Message(), Keys.F3)
            dialogs.Answer("OK")
            f.cboProfiles.SelectedItem = "Hearing"
            Assert.Contains("could not be loaded", dialogs.Messages.Last)
            Assert.Empty(f.ActiveListView.Items)
            f.cboProfiles.Text = "Unsaved name"
            Assert.False(f.btnProfileDelete.Enabled)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ProfileWithoutAnImportFolderStillTakesFilesAndFolders()
        Dim more As String = TestFolder("more")
        Dim delta As String = MakePdf(more & "/Delta.pdf", 1, 800)
        Using dialogs As New Dialogs()
            Dim f As frmMerge = SaveHearing(dialogs)
            ' A profile kept before profiles had an import folder.
            Dim saved As String = MyProfilesFolder & "\Hearing.xml"
            File.WriteAllText(saved, File.ReadAllText(saved).Replace("<DefaultImportFolder>" & docs & "</DefaultImportFolder>", ""))
            Run(f, "ProcessCmdKey", New Message(), Keys.F3)
            f.cboProfiles.SelectedItem = "Hearing"
            dialogs.Answer("file:" & delta)
            f.btnUploadFiles.PerformClick()
            Assert.Equal(4, f.ActiveListView.Items.Count)

            Run(f, "ProcessCmdKey", New Message(), Keys.F3)
            f.cboProfiles.SelectedItem = "Hearing"
            SetAppSetting("DefaultImportFolder", more)
            dialogs.Answer("OK")
            f.btnUploadFolders.PerformClick()
            Assert.Equal(4, f.ActiveListView.Items.Count)
            Assert.Empty(dialogs.Unanswered)
            f.Close()
        End Using
    End Sub
End Class
