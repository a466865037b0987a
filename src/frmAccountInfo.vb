' Account dialog that shows the license state, lets the user enter, change or clear a license key,
' shows the executable's signing details and runs a manual update check. The shared values
' IsLicensed and MyLicenseKey decide what SetLicenseKeyInfo shows, and btnApply_Click is the only
' code here that changes them: it saves the key with SetAppSetting and then redraws the license
' labels. Each keystroke in the key box calls Status, which decides whether Apply can be pressed.
' Each handler with a body wraps it in Try with an empty Catch, so an exception silently ends that
' handler.
Imports System.IO

Public Class frmAccountInfo

    ''' <summary>
    ''' Acts only in the unlicensed state, when the label reads as an upgrade link. When licensed,
    ''' the click does nothing.
    ''' </summary>
    Private Sub lblLicenseTypeData_Click(sender As Object, e As EventArgs) Handles lblLicenseTypeData.Click
        Try
            If IsLicensed = False Then
                Dim LicenseCode As String = getLicenseCode()
                ' Builds a mailto URI with the license code in the body. Each %0D%0A is an encoded
                ' CR/LF pair, so the body gets blank lines between its parts.
                Process.Start("mailto:" & "support@lanredex.co.za" & "?Subject=Upgrade Request - PDF-Bookmarks&Body=Hi Support,%0D%0A%0D%0APlease can you provide pricing for the PRO version of " & My.Application.Info.Title & "%0D%0A%0D%0ALicense Code: " & LicenseCode & "." & "%0D%0A%0D%0A")
                Application.DoEvents()
                ' The pause gives the mail window time to open and take focus. Ctrl+End is then
                ' sent to whichever window has focus, which moves the caret to the end of the body
                ' text.
                System.Threading.Thread.Sleep(SleepWaitTimeOut)
                My.Computer.Keyboard.SendKeys("^{END}", True)

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The underline only appears when unlicensed, but the blue colour is applied in both states.
    ''' </summary>
    Private Sub lblLicenseTypeData_MouseEnter(sender As Object, e As EventArgs) Handles lblLicenseTypeData.MouseEnter
        Try
            If IsLicensed = False Then
                lblLicenseTypeData.Font = New Font(lblLicenseTypeData.Font, FontStyle.Underline)
            End If
            lblLicenseTypeData.ForeColor = Color.Blue
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only the font is reset here, and only when unlicensed.
    ''' </summary>
    Private Sub lblLicenseTypeData_MouseLeave(sender As Object, e As EventArgs) Handles lblLicenseTypeData.MouseLeave
        Try
            If IsLicensed = False Then
                lblLicenseTypeData.Font = New Font(lblLicenseTypeData.Font, FontStyle.Regular)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmAccountInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' A missing setting falls back to "False". Setting Checked here can raise
            ' CheckedChanged, which writes the value back to the file.
            chkCheckForUpdateAtStartup.Checked = CBool(GetXmlFileValue("Globals", "CheckForUpdateAtStartup", CStr(False)))
            lblVersion.Text = "Version: " & My.Application.Info.Version.ToString

            SetLicenseKeyInfo()
            Dim strIssuer As String = Nothing
            Dim strValidFrom As String = Nothing
            Dim strValidTo As String = Nothing
            If IsExeSigned(strIssuer, strValidFrom, strValidTo) Then
                Dim strToolTip As String = ""

                ' An issuer such as "CN=Name, O=Org" becomes "Name": the text is cut at the first
                ' comma and "CN=" is removed. If there is no comma, no tooltip is set, but the
                ' signed icon is still shown.
                If strIssuer.Contains(",") Then
                    strIssuer = Split(strIssuer, ",")(0).Replace("CN=", "")
                    ' After formatting as day/month/year, any spaces left in the date string are
                    ' turned into slashes.
                    strValidFrom = Format(CDate(strValidFrom), "dd/MM/yyyy").Trim.Replace(" ", "/")
                    strValidTo = Format(CDate(strValidTo), "dd/MM/yyyy").Trim.Replace(" ", "/")
                    strToolTip = "Issuer: " & strIssuer & vbCrLf
                    strToolTip &= "Valid from: " & strValidFrom & " until " & strValidTo
                    ttAccount.SetToolTip(picSigned, strToolTip)
                End If

                picSigned.Visible = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Three outcomes. Licensed shows the key and "Professional". Unlicensed with a stored key
    ''' other than the XXXXX pattern shows that key in red with "(Error)". Otherwise it shows "None"
    ''' and the upgrade text.
    ''' </summary>
    Private Sub SetLicenseKeyInfo()
        Try
            If IsLicensed Then
                ' An empty LinkArea (0, 0) makes the LinkLabel show the key as plain text, not as
                ' a link.
                lblLicenseData.LinkArea = New LinkArea(0, 0)
                lblLicenseData.Text = MyLicenseKey
                lblLicenseData.Cursor = Cursors.Hand
                lblLicenseTypeData.Text = "Professional"
                lblLicenseTypeData.Cursor = Cursors.Default
                ttAccount.SetToolTip(lblLicenseTypeData, "")
            Else
                ttAccount.SetToolTip(lblLicenseData, "You are using the Lite Version of PDF-Bookmarks")
                lblLicenseTypeData.Cursor = Cursors.Hand
                If Not String.IsNullOrEmpty(MyLicenseKey) And Not MyLicenseKey.Equals("XXXXX-XXXXX-XXXXX-XXXXX") Then
                    lblLicenseData.LinkArea = New LinkArea(0, 0)
                    lblLicenseData.Text = MyLicenseKey & " (Error)"
                    lblLicenseData.ForeColor = Color.Red
                    ttAccount.SetToolTip(lblLicenseData, "License Key error. Defaulting to Lite Version!")
                Else
                    lblLicenseData.Text = "None"
                    lblLicenseTypeData.Text = "Lite (Upgrade to PRO now)"
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the shown key only when licensed, and reports the copy in the status strip.
    ''' </summary>
    Private Sub lblLicenseData_Click(sender As Object, e As EventArgs) Handles lblLicenseData.Click
        Try
            If IsLicensed Then
                Clipboard.SetText(lblLicenseData.Text)
                slAccount.Text = "Copied to clipboard"
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the same text as the Click handler, but without the status message.
    ''' </summary>
    Private Sub lblLicenseData_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblLicenseData.LinkClicked
        Try
            If IsLicensed Then
                Clipboard.SetText(lblLicenseData.Text)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the key editor and Apply button. Status runs after either change to recompute
    ''' whether Apply is enabled.
    ''' </summary>
    Private Sub btnChangeLicense_Click(sender As Object, e As EventArgs) Handles btnChangeLicense.Click
        Try
            If txtLicenseKey.Visible = False Then
                ' Fills in the current key only if the box is empty and the stored key is real, so
                ' text typed earlier is kept.
                If txtLicenseKey.Text.Trim.Length = 0 Then
                    If Not String.IsNullOrEmpty(MyLicenseKey) And Not MyLicenseKey.Equals("XXXXX-XXXXX-XXXXX-XXXXX") Then
                        txtLicenseKey.Text = MyLicenseKey
                    End If
                End If
                txtLicenseKey.Visible = True
                btnApply.Visible = True
            Else
                txtLicenseKey.Visible = False
                btnApply.Visible = False
            End If
            Status()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Apply is enabled for a new key in the right pattern, or for an empty box, which Apply treats
    ''' as clearing the license.
    ''' </summary>
    Private Sub Status()
        Try
            slAccount.Text = ""
            ' Like treats ? as any one character. "ABCDE-12345-FGHIJ-67890" matches and enables
            ' Apply unless it equals the current key. "ABC" does not match.
            If txtLicenseKey.Text.Trim Like "?????-?????-?????-?????" Then
                If Not txtLicenseKey.Text.Trim.Equals(MyLicenseKey) Then
                    btnApply.Enabled = True
                Else
                    btnApply.Enabled = False
                End If
            Else
                ' Non-empty text that does not fit the pattern disables Apply, so partial keys
                ' cannot be submitted.
                If txtLicenseKey.Text.Trim.Length = 0 Then
                    btnApply.Enabled = True
                Else
                    btnApply.Enabled = False
                End If
            End If
            lblKeyError.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        Try
            If txtLicenseKey.Text.Trim.Length > 0 Then
                ' IsLicensed is overwritten before the result is checked, so an invalid key also
                ' switches the app to the unlicensed state.
                IsLicensed = LicenseKeyGenerator.Program.ValidateLicenseKey(txtLicenseKey.Text.Trim)
                If IsLicensed Then
                    SetAppSetting("LicenseKey", txtLicenseKey.Text.Trim)
                    SetAppSetting("AutoLoadLastProfile", CStr(True))
                    MyLicenseKey = txtLicenseKey.Text.Trim

                    btnApply.Visible = False
                    txtLicenseKey.Visible = False
                    SetLicenseKeyInfo()
                Else
                    lblKeyError.Visible = True
                End If
            Else
                ' An empty box clears the license. The XXXXX key is saved, and SetLicenseKeyInfo
                ' and the change handler both treat it as having no key.
                IsLicensed = False
                SetAppSetting("LicenseKey", "XXXXX-XXXXX-XXXXX-XXXXX")
                MyLicenseKey = "XXXXX-XXXXX-XXXXX-XXXXX"

                btnApply.Visible = False
                txtLicenseKey.Visible = False
                SetLicenseKeyInfo()
            End If
            ' Set on every path that reaches here, including a rejected key, so whatever reads Tag
            ' sees "Changed" after any Apply press.
            Me.Tag = "Changed"
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtLicenseKey_TextChanged(sender As Object, e As EventArgs) Handles txtLicenseKey.TextChanged
        Try
            Status()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub llContactPrilaLin_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llContactPrilaLin.LinkClicked
        Try
            Process.Start("https://fenvetix.co.za/contact/")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Checks for an update, then asks again for the setup file. If the file exists it is started
    ''' and the application ends. If no update is found, it shows the up-to-date message.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        Try
            Dim msg As String = Nothing
            Dim bIsUpdated As Boolean = True
            If UpdateAvailable(msg, bIsUpdated, True) Then
                Dim setupFile As String = Nothing
                ' Reset so the second call starts from the same flag value as the first.
                bIsUpdated = True
                ' The second call must return a path in setupFile; it is launched only if the
                ' file exists.
                If Not UpdateAvailable(setupFile, bIsUpdated, False) Then
                    Console.WriteLine()
                Else
                    If File.Exists(setupFile) Then
                        System.Diagnostics.Process.Start(setupFile)
                        ' Terminate the current application.
                        End
                    Else
                        Console.WriteLine("Oops!")
                    End If
                End If
            Else
                MsgBox("You're up to date! The latest version of " & My.Application.Info.ProductName & " version " & My.Application.Info.Version.ToString & " is installed on your computer.", vbInformation, My.Application.Info.ProductName)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkCheckForUpdateAtStartup_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckForUpdateAtStartup.CheckedChanged
        Try
            ' Saves the choice straight away, so no Apply is needed for this setting.
            SetXmlFileValue("Globals", "CheckForUpdateAtStartup", CStr(chkCheckForUpdateAtStartup.Checked))
            ' Moves focus off the checkbox onto the update button.
            btnUpdate.Focus()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtLicenseKey_DoubleClick(sender As Object, e As EventArgs) Handles txtLicenseKey.DoubleClick
    End Sub

    Private Sub btnAbout_Click(sender As Object, e As EventArgs) Handles btnAbout.Click
        Try
            My.Forms.frmAbout.ShowDialog()
        Catch ex As Exception

        End Try
    End Sub
End Class
