''' <summary>
''' Gives an administrator three actions: restoring alert settings, flagging a full application
''' reset, and turning a license code into a license key. On load the code box is filled from
''' getLicenseCode, and Status enables key creation only while that box holds non-blank text,
''' rechecked on every edit. A key is made by reducing the code to twelve characters and passing it
''' to LicenseKeyGenerator.
''' </summary>
Public Class frmAdmin

    Private Sub btnResetAlerts_Click(sender As Object, e As EventArgs) Handles btnResetAlerts.Click
        Try
            ' Settings change only after a Yes answer, and the button is then disabled so the
            ' reset is not repeated from this form.
            If MsgBox("Reset Alerts to default Startup state?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                SetAppSetting("ShowAlerts", "True")
                SetAppSetting("LastAlertID", "")
                btnResetAlerts.Enabled = False
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmAdmin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            txtLicenseCode.Text = getLicenseCode()

            Status()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A code of "   " trims to length 0, so Create Key stays disabled and no blank code reaches
    ''' the generator.
    ''' </summary>
    Private Sub Status()
        Try
            If txtLicenseCode.Text.Trim.Length > 0 Then
                btnCreateKey.Enabled = True
            Else
                btnCreateKey.Enabled = False
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnResetApp_Click(sender As Object, e As EventArgs) Handles btnResetApp.Click
        Dim result As Integer

        Try
            ' DefaultButton2 makes No the default. On Yes the form only sets ResetApplication and
            ' closes, and it performs no reset itself.
            result = MsgBox("This option will reset All Application Settings, including any license key and Alerts? The application will also be restarted.", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)

            'Continue if the user confirmed
            If result = MsgBoxResult.Yes Then

                'set the flag that the app needs to be reset
                ResetApplication = True

                'close the admin form, and return to calling form
                Me.Close()

            End If

        Catch ex As Exception
        End Try
    End Sub
    Private Sub txtLicenseKey_TextChanged(sender As Object, e As EventArgs) Handles txtLicenseKey.TextChanged

    End Sub

    Private Sub btnCreateKey_Click(sender As Object, e As EventArgs) Handles btnCreateKey.Click
        Dim strLicense As String = vbNullString
        Dim strCode As String 'the input parameter

        Try

            'retrieve the code
            strCode = txtLicenseCode.Text.Trim

            'validate the code exists
            If Not String.IsNullOrEmpty(strCode) Then
                strCode = strCode.Trim

                'validate the code is the correct format
                If strCode Like "????-????-????-????" Then
                    ' Like accepts 19 characters with dashes at 4, 9 and 14. Each group then loses
                    ' its first character, so "ABCD-EFGH-IJKL-MNOP" becomes "BCDFGHJKLNOP". Other
                    ' input is kept as typed.
                    strCode = strCode.Substring(1, 3) + strCode.Substring(6, 3) + strCode.Substring(11, 3) + strCode.Substring(16, 3)
                End If

                'must be exactly 12 characters
                If strCode.Length = 12 Then
                    'create the key
                    strLicense = LicenseKeyGenerator.Program.CreateLicenseKey(strCode)
                    txtLicenseKey.Text = strLicense
                    MsgBox("License Key " & strLicense & " has been copied to the clipboard.", MsgBoxStyle.Information)
                Else
                    ' Reached when the code is undashed and not exactly 12 characters.
                    MsgBox("Invalid License Code!", MsgBoxStyle.Exclamation)
                End If
            End If

            'copy the key to the clipboard
            If Not String.IsNullOrEmpty(strLicense) Then
                ' strLicense stays vbNullString for blank or invalid codes, so the clipboard is
                ' written only after a key is generated.
                Clipboard.SetText(strLicense)
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtLicenseCode_TextChanged(sender As Object, e As EventArgs) Handles txtLicenseCode.TextChanged
        Try
            Status()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmAdmin_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtLicenseCode_MouseDown(sender As Object, e As EventArgs) Handles txtLicenseCode.MouseDown
        Try

        Catch ex As Exception

        End Try
    End Sub

End Class
