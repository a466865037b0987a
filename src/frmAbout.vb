''' <summary>
''' Fills the version and license labels when the dialog loads. Its link labels open web pages in
''' the default browser, copy label text to the clipboard, or start a mail message that carries the
''' license code. Every handler swallows its exceptions, so a failure leaves the dialog open and
''' shows nothing.
''' </summary>
Public Class frmAbout
    Private Sub OK_Button_Click(sender As Object, e As EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' If any step throws, the labels after it keep their designer text.
        Try
            '* obtain version
            Dim sVersion As String = String.Format("PDF-Bookmarks (Version {0}) {1}", My.Application.Info.Version, IIf(IsWindows64bit, "64-bit", "32-bit"))
            Me.lblInfo.Text = sVersion

            Dim _doclocklicense As Boolean = IsLicensed
            ' When unlicensed, the key link shows "None", and clicking it copies that word.
            If Not _doclocklicense Then
                Dim sLKey As String = "None"
                Me.lblLicenseData.Text = sLKey
                Me.lblLicenseTypeData.Text = "Lite"
            Else
                Dim sLKey As String = MyLicenseKey
                Me.lblLicenseData.Text = sLKey
                Me.lblLicenseTypeData.Text = "Professional"
            End If
            ' The license code is shown whether or not the product is licensed.
            Me.lblLicenseCode.Text = getLicenseCode()
        Catch ex As Exception
            'ignore
        End Try
    End Sub

    Private Sub llTerms_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llTerms.LinkClicked
        Try
            Dim navlink As String = "https://vendor.example/popi-act-compliance/"
            System.Diagnostics.Process.Start(navlink)
            ' Puts focus back on the OK button after the browser starts.
            btnOK.Select()
        Catch ex As Exception
            'ignore
        End Try
    End Sub

    Private Sub lblLicenseData_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblLicenseData.LinkClicked
        Try
            Clipboard.SetText(Me.lblLicenseData.Text)
        Catch ex As Exception
            'ignore
        End Try
    End Sub

    Private Sub lldocLockHome_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lldocLockHome.LinkClicked
        Try
            Dim navlink As String = "https://vendor.example/"
            System.Diagnostics.Process.Start(navlink)
            btnOK.Select()
        Catch ex As Exception
            'ignore
        End Try
    End Sub

    Private Sub lblLicenseCode_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblLicenseCode.LinkClicked
        Try
            Clipboard.SetText(Me.lblLicenseCode.Text)
            ' The clipboard gets the label text, but the mail body uses a freshly computed code.
            Dim sLicCode As String = getLicenseCode()

            ' Each %0D%0A in the mailto body is a line break, so the greeting, sentence and code
            ' are set apart by blank lines.
            System.Diagnostics.Process.Start("mailto:support@vendor.example?Subject=License Code - PDF-Bookmarks&Body=Hi Support,%0D%0A%0D%0ALicense Code for " & My.Application.Info.Title & " as required." & "%0D%0A%0D%0A" & "Code: " & sLicCode & "%0D%0A%0D%0A")
            Application.DoEvents()
            ' Pauses for SleepWaitTimeOut milliseconds so the mail window can open before the
            ' keystroke is sent.
            Threading.Thread.Sleep(SleepWaitTimeOut)
            ' Ctrl+End goes to whichever window has focus and waits until it is processed.
            My.Computer.Keyboard.SendKeys("^{END}", True)
        Catch ex As Exception
            'ignore
        End Try
    End Sub
End Class
