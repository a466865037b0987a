''' <summary>
''' Shows an alert as HTML in a web browser control. On Load, the embedded Alert template is used
''' unless htmlData is supplied, its {Header}, {Caption}, {AlertText} and {LicenseCode} placeholders
''' are filled, and the result is assigned to the browser. When the document has loaded, every link
''' gets a click handler that raises bCancel, so the next navigation is cancelled and its URL is
''' handed to Process.Start instead of opening inside the form. The checkbox and reset button write
''' the ShowAlerts and LastAlertID app settings.
''' </summary>
Public Class frmAlert
    Public Property AlertHeader As String
    Public Property AlertCaption As Object
    Public Property AlertText As Object
    Public Property htmlData As String
    ''' <summary>
    ''' Set by LinkClick, then read and cleared by wbAlert_Navigating, so only navigations that
    ''' follow a link click are redirected.
    ''' </summary>
    Private bCancel As Boolean = False

    Private Sub frmAlert_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If IsAdminUser() Then
                btnResetAlerts.Visible = True
            End If
            If IsLicensed = True Then
                chkAlerts.Enabled = True
            End If

            Dim html As String = My.Resources.Alert
            ' A non-empty htmlData replaces the built-in template entirely; the placeholders are
            ' still substituted in it.
            If Not String.IsNullOrEmpty(htmlData) Then html = htmlData
            html = Replace(html, "{Header}", AlertHeader)
            html = Replace(html, "{Caption}", AlertCaption)
            html = Replace(html, "{AlertText}", AlertText)
            Dim licenseCode As String = modSecurity.getLicenseCode()
            html = Replace(html, "{LicenseCode}", licenseCode)
            wbAlert.DocumentText = html
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkAlerts_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlerts.CheckedChanged
        Try
            ' The box means "stop showing alerts", so the stored setting is its negation.
            SetAppSetting("ShowAlerts", Not chkAlerts.Checked)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub wbAlert_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbAlert.DocumentCompleted
        Try
            Dim i As Integer
            ' Links exist only once the document is parsed, so handlers are attached here, after
            ' each load completes.
            For i = 0 To wbAlert.Document.Links.Count - 1
                AddHandler wbAlert.Document.Links(i).Click, AddressOf LinkClick
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LinkClick(sender As Object, e As EventArgs)
        bCancel = True
    End Sub

    Private Sub wbAlert_Navigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles wbAlert.Navigating
        ' Navigations with the flag down, such as the one caused by assigning DocumentText,
        ' proceed normally.
        If (bCancel = True) Then
            e.Cancel = True
            ' Lowered at once so a later non-link navigation is not cancelled.
            bCancel = False
            Dim url As String = e.Url.ToString
            Process.Start(url)
        End If
    End Sub

    Private Sub btnResetAlerts_Click(sender As Object, e As EventArgs) Handles btnResetAlerts.Click
        Try
            SetAppSetting("ShowAlerts", "True")
            SetAppSetting("LastAlertID", "")
            ' Disabled so the reset is done once per showing of the form.
            btnResetAlerts.Enabled = False
        Catch ex As Exception

        End Try
    End Sub
End Class
