''' <summary>
''' The account, about, admin and update dialogs. No test makes a key that this computer would
''' accept: the licence check stays in force.
''' </summary>
Public Class DialogTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so Fresh runs before every test: the app data
    ''' folder is deleted, the licence state is cleared to Lite, and the online URLs point at a port
    ''' nobody serves.
    ''' </summary>
    Public Sub New()
        Fresh()
    End Sub

    ''' <summary>
    ''' Searches every nested control, not only the top level, and matches by Name; First throws
    ''' when no control of type T has that name, so a renamed control fails the test at once.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(dialog As Form, name As String) As T
        Return Dialogs.AllControls(dialog).OfType(Of T).First(Function(c) c.Name = name)
    End Function

    <Fact>
    Public Sub AccountDialogInLiteRefusesAKeyThisComputerDidNotEarn()
        ' The dialog step adds texts in order, and the single assertion after the dialog closes
        ' compares them all.
        Dim seen As New List(Of String)
        Using dialogs As New Dialogs()
            Dim f As frmMerge = OpenMain()
            ' This step runs when the account dialog comes on top, which happens inside the modal
            ' loop that the F12 key below starts.
            dialogs.Answer(Sub(account)
                               seen.Add(Find(Of Label)(account, "lblVersion").Text)
                               seen.Add(Find(Of LinkLabel)(account, "lblLicenseData").Text)
                               seen.Add(Find(Of Label)(account, "lblLicenseTypeData").Text)
                               Dim key As TextBox = Find(Of TextBox)(account, "txtLicenseKey")
                               Dim apply As Button = Find(Of Button)(account, "btnApply")
                               Find(Of Button)(account, "btnChangeLicense").PerformClick()
                               seen.Add("box " & key.Visible)
                               ' Half a key leaves Apply disabled, while the full four-group form
                               ' enables it, as the recorded "apply False" then "apply True" show.
                               key.Text = "ABCDE-FGHJK"
                               seen.Add("apply " & apply.Enabled)
                               key.Text = "ABCDE-FGHJK-LMNPQ-RSTUV"
                               seen.Add("apply " & apply.Enabled)
                               ' The key is well formed but not signed for this computer, so the
                               ' error label shows and IsLicensed stays False.
                               apply.PerformClick()
                               seen.Add("error " & Find(Of Label)(account, "lblKeyError").Visible & " " & IsLicensed)
                               ' Applying an empty key puts the licence data back to "None".
                               key.Text = ""
                               apply.PerformClick()
                               seen.Add(Find(Of LinkLabel)(account, "lblLicenseData").Text & " " & IsLicensed)
                               Dialogs.Press(account, "Close")
                           End Sub)
            ' ProcessCmdKey is private, so Run calls it by reflection with F12, as the key press
            ' would.
            Run(f, "ProcessCmdKey", New Message(), Keys.F12)
            Assert.Equal({"Version: 22.4.1.1", "None", "Lite (Upgrade to PRO now)", "box True", "apply False", "apply True", "error True False", "None False"}, seen)
            ' After the refused and the empty key, the stored setting holds the placeholder key,
            ' and Lite leaves only the .pdf extension valid.
            Assert.Equal("XXXXX-XXXXX-XXXXX-XXXXX", GetAppSetting("LicenseKey", ""))
            Assert.Equal({".pdf"}, f.losValidExtensions)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AdminKeyForAnotherComputerIsRefusedHere()
        Dim otherKey As String = Nothing
        Using dialogs As New Dialogs()
            Dim admin As New frmAdmin
            admin.Show()
            ' Lets Load run, which fills the licence code box, before the test overwrites it.
            Application.DoEvents()
            ' A code in the form of another computer's code; the "OK" answer closes the message
            ' box that shows the new key.
            admin.txtLicenseCode.Text = "X000-X000-X000-X000"
            dialogs.Answer("OK")
            admin.btnCreateKey.PerformClick()
            otherKey = admin.txtLicenseKey.Text
            ' Dialogs read the message box text, which must contain the key; the key is also on
            ' the clipboard.
            Assert.Contains(otherKey, dialogs.Messages.Last)
            Assert.Equal(otherKey, Clipboard.GetText())
            admin.Close()
        End Using
        Assert.Matches("^[A-Z2-9]{5}-[A-Z2-9]{5}-[A-Z2-9]{5}-[A-Z2-9]{5}$", otherKey)
        ' The key has the four-group form of five symbols, yet this computer's validation refuses
        ' it because it was made for another code.
        Assert.False(LicenseKeyGenerator.Program.ValidateLicenseKey(otherKey))
    End Sub

    <Fact>
    Public Sub LicenseCodeGivesBackTheAdapterAddressThroughTheAdminTransform()
        Dim code As String = getLicenseCode()
        Assert.Matches("^.{4}-.{4}-.{4}-.{4}$", code)
        ' The last three characters of each four-character group, joined, give the adapter
        ' address.
        Assert.Equal(getMacAddress(), code.Substring(1, 3) & code.Substring(6, 3) & code.Substring(11, 3) & code.Substring(16, 3))
        ' A second call gives the same code.
        Assert.Equal(code, getLicenseCode())
    End Sub

    <Fact>
    Public Sub AboutShowsVersionLicenceAndThisComputersCode()
        Dim seen As New List(Of String)
        Using dialogs As New Dialogs()
            Dim f As frmMerge = OpenMain()
            ' Three steps are queued in order: the account dialog presses About, the about dialog
            ' records its texts, and the account dialog, on top again once About closes, is
            ' closed.
            dialogs.Answer(Sub(account) Dialogs.Press(account, "About"))
            dialogs.Answer(Sub(about)
                               seen.Add(Find(Of Label)(about, "lblInfo").Text)
                               seen.Add(Find(Of LinkLabel)(about, "lblLicenseData").Text)
                               seen.Add(Find(Of Label)(about, "lblLicenseTypeData").Text)
                               seen.Add(Find(Of LinkLabel)(about, "lblLicenseCode").Text)
                               Dialogs.Press(about, "OK")
                           End Sub)
            dialogs.Answer(Sub(account) Dialogs.Press(account, "Close"))
            f.btnAccount.PerformClick()
            f.Close()
        End Using
        ' The bitness in the label follows the operating system, not the process.
        Assert.Equal({"PDF-Bookmarks (Version 22.4.1.1) " & If(Environment.Is64BitOperatingSystem, "64-bit", "32-bit"), "None", "Lite", getLicenseCode()}, seen)
    End Sub

    <Fact>
    Public Sub UpdateSaysUpToDateForTheSameVersion()
        ' OnlineFolder serves a copy of the online folder on a random local port and points both
        ' online URLs at it.
        Using online As New OnlineFolder(), dialogs As New Dialogs()
            Dim account As New frmAccountInfo
            account.Show()
            dialogs.Answer("OK")
            account.btnUpdate.PerformClick()
            Assert.StartsWith("You're up to date!", dialogs.Messages.Last)
            account.Close()
        End Using
    End Sub

    <Fact>
    Public Sub UpdateDownloadsANewerVersionOrWaits()
        Dim offered As String() = Nothing
        Using online As New OnlineFolder(), dialogs As New Dialogs()
            ' A newer version in the served file makes the check offer an update.
            File.WriteAllText(online.Folder & "/Settings/Version.txt", "22.5.0.0")
            Dim downloaded As String = Environ("Temp") & "\PDF-Bookmarks-Setup.exe"
            ' Removes a file left by an earlier run, so the existence checks see only this test's
            ' download.
            If File.Exists(downloaded) Then File.Delete(downloaded)
            Dim account As New frmAccountInfo
            account.Show()
            dialogs.Answer(Sub(update) Dialogs.Press(update, "Not now"))
            account.btnUpdate.PerformClick()
            Assert.False(File.Exists(downloaded))

            dialogs.Answer(Sub(update)
                               offered = {update.Text, Find(Of Label)(update, "lblDescription").Text}
                               Dialogs.Press(update, "Update")
                           End Sub)
            ' The empty step lets the download dialog close by itself when it finishes.
            dialogs.Answer(Sub(download)
                           End Sub)
            account.btnUpdate.PerformClick()
            ' The downloaded setup must match the served one byte for byte.
            Assert.Equal(File.ReadAllBytes(online.Folder & "/PDF-Bookmarks-Setup.exe"), File.ReadAllBytes(downloaded))
            account.Close()
        End Using
        Assert.Equal("PDF-Bookmarks 22.5.0.0 is available!", offered(0))
        Assert.Contains("You have version 22.4.1.1 installed", offered(1))
    End Sub

    <Fact>
    Public Sub StartUpCheckFollowsTheCheckBox()
        Using online As New OnlineFolder(), dialogs As New Dialogs()
            File.WriteAllText(online.Folder & "/Settings/Version.txt", "23.0.0.0")
            OpenMain().Close()
            ' Without the setting, the start does not check, so no message names the served
            ' version.
            Assert.DoesNotContain(dialogs.Messages, Function(m) m.Contains("23.0.0.0"))

            ' With the setting on, the next start checks and shows the offer, which "Not now"
            ' dismisses.
            SetXmlFileValue("Globals", "CheckForUpdateAtStartup", "True")
            dialogs.Answer(Sub(update) Dialogs.Press(update, "Not now"))
            OpenMain().Close()
            Assert.Contains("PDF-Bookmarks 23.0.0.0 is available!", dialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AdminRefusesAMalformedCodeAndResetsAlerts()
        SetAppSetting("ShowAlerts", "False")
        ' Both values are set away from their defaults, so that the reset can be seen to undo
        ' them.
        SetAppSetting("LastAlertID", "2026-12")
        Using dialogs As New Dialogs()
            Dim admin As New frmAdmin
            admin.Show()
            Application.DoEvents()
            Assert.Equal(getLicenseCode(), admin.txtLicenseCode.Text)
            ' "ABC" lacks the four-group form: a message refuses it and no key is written.
            admin.txtLicenseCode.Text = "ABC"
            dialogs.Answer("OK")
            admin.btnCreateKey.PerformClick()
            Assert.Equal("Invalid License Code!", dialogs.Messages.Last)
            Assert.Equal("", admin.txtLicenseKey.Text)
            ' "Yes" confirms the reset prompt.
            dialogs.Answer("Yes")
            admin.btnResetAlerts.PerformClick()
            admin.Close()
        End Using
        Assert.Equal("True", GetAppSetting("ShowAlerts", ""))
        Assert.Equal("", GetXmlFileValue("Globals", "LastAlertID", "x"))
    End Sub

    <Fact>
    Public Sub ResetAppClosesTheWindowAndTheNextStartBeginsAfresh()
        Using dialogs As New Dialogs()
            Dim f As frmMerge = OpenMain()
            SetAppSetting("OutputPath", "/tmp")
            dialogs.Answer(Sub(admin) Dialogs.Press(admin, "Reset App"))
            dialogs.Answer("Yes")
            ' btnTest_Click opens the admin dialog, where Reset App is pressed and "Yes" confirms;
            ' the main window then hides and no dialog is left unanswered.
            Run(f, "btnTest_Click", Nothing, EventArgs.Empty)
            Assert.False(f.Visible)
            Assert.Empty(dialogs.Unanswered)
        End Using

        ' The closed window has started the program again, and its Sub Main resets the settings.
        Dim restarted As Diagnostics.Process = Nothing
        Dim waited As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Try
            ' Polls every 100 ms for up to 60 seconds, first for a process whose /proc command
            ' line holds the program's assembly path, then until that process's Sub Main has
            ' cleared the Reset setting.
            Do While waited.Elapsed.TotalSeconds < 60 AndAlso (restarted Is Nothing OrElse CBool(GetAppSetting("Reset", False)))
                restarted = Diagnostics.Process.GetProcesses().FirstOrDefault(Function(p) File.Exists("/proc/" & p.Id & "/cmdline") AndAlso File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(GetType(frmMerge).Assembly.Location))
                Threading.Thread.Sleep(100)
            Loop
        Finally
            ' Killed in Finally, so the restarted program does not outlive the test even when the
            ' wait runs out or a check throws.
            If restarted IsNot Nothing Then restarted.Kill()
        End Try
        Assert.NotNull(restarted)
        Assert.False(CBool(GetAppSetting("Reset", False)))
        ' The OutputPath set before the reset is gone after the restart.
        Assert.Equal("", GetAppSetting("OutputPath", ""))
    End Sub
End Class
