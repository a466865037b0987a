''' <summary>
''' Dialog that offers a new version; the caller sets NewVersion and DownloadUrl before showing it.
''' Load fills the placeholders in the labels and title from the product name, NewVersion and the
''' running version. Tag starts as an empty string. Update hides this dialog and shows
''' frmDownloadUpdate modally with DownloadUrl. It then takes that dialog's result as its own and
''' stores the dialog's myFile in Tag. The checkbox loads the Globals/CheckForUpdateAtStartup
''' setting, defaulting to "False", and saves each change back.
''' </summary>
Public Class frmUpdate
    Public NewVersion As String = ""
    Public DownloadUrl As String = ""
    Private Sub frmUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Tag = ""
        lblUpdate.Text = String.Format(lblUpdate.Text, My.Application.Info.ProductName, NewVersion)

        lblDescription.Text = String.Format(lblDescription.Text, My.Application.Info.ProductName, NewVersion, My.Application.Info.Version.ToString)
        chkCheckForUpdateAtStartup.Checked = GetXmlFileValue("Globals", "CheckForUpdateAtStartup", "False")
        Me.Text = String.Format(Me.Text, My.Application.Info.ProductName, NewVersion)
    End Sub

    Private Sub buttonUpdate_Click(sender As Object, e As EventArgs) Handles buttonUpdate.Click
        Me.Hide()
        Dim x As New frmDownloadUpdate
        x.myDownloadURL = DownloadUrl
        Me.DialogResult = x.ShowDialog()
        Me.Tag = x.myFile
        x.Dispose()
        x = Nothing
    End Sub
    Private Sub frmUpdate_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Activate()
        btnLater.Focus()
    End Sub

    Private Sub chkCheckForUpdateAtStartup_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckForUpdateAtStartup.CheckedChanged
        Try
            Call SetXmlFileValue("Globals", "CheckForUpdateAtStartup", chkCheckForUpdateAtStartup.Checked)
            btnLater.Focus()
        Catch ex As Exception

        End Try

    End Sub
End Class
