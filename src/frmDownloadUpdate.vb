''' <summary>
''' Downloads a setup file into the Temp folder and reports the outcome through DialogResult. Load
''' creates the WebClient and starts an asynchronous download, progress events update the bar and
''' label, and the completion event sets Yes on success, or deletes the partial file and sets Abort
''' on error or cancellation, then disposes the client and closes the form. The Cancel button and
''' FormClosing both call CancelAsync, which ends in that completion event with Cancelled set.
''' </summary>
Public Class frmDownloadUpdate
    Public myDownloadURL As String = "https://updates.example/wp-content/uploads/PDF-Bookmarks/PDF-Bookmarks-Setup.exe"
    ''' <summary>
    ''' Computed once when the form is constructed, from the text after the last "/" of the URL;
    ''' assigning myDownloadURL later does not change it.
    ''' </summary>
    Public myFile As String = Environ$("Temp") & "\" & myDownloadURL.Substring(myDownloadURL.LastIndexOf("/"))
    'The WebClient, created at Load and disposed when the download ends
    Private WithEvents myWebClient As System.Net.WebClient

    Private Sub frmDownloadUpdate_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            myWebClient.CancelAsync()
            Application.DoEvents()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmDownloadUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        myWebClient = New Net.WebClient
        pbDownload.Value = 0

        myWebClient.DownloadFileAsync(New Uri(myDownloadURL), myFile)

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' CancelAsync leads to DownloadFileCompleted with Cancelled set, where the partial file is
        ' removed.
        myWebClient.CancelAsync()
        Application.DoEvents()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub myWebClient_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles myWebClient.DownloadFileCompleted
        'Check if the Process was completed (or canceled, or failed)
        If e.Error Is Nothing AndAlso Not e.Cancelled Then
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        Else
            System.IO.File.Delete(myFile)
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        End If
        myWebClient.Dispose()
        Me.Close()
    End Sub

    Public Sub myWebClient_DownloadProgressChanged(sender As Object, e As System.Net.DownloadProgressChangedEventArgs) Handles myWebClient.DownloadProgressChanged
        Try
            '** Progress bar 1 * (Percentage of file downloaded)
            pbDownload.Value = Convert.ToInt32(e.BytesReceived / e.TotalBytesToReceive * 100)
            Dim DownloadedBytes As Decimal
            Dim TotalBytesToDownload As Decimal

            ' Bytes become megabytes rounded to two decimals by formatting and re-parsing, e.g.
            ' 1,572,864 bytes gives 1.50.
            DownloadedBytes = CDec(Format((CDbl(e.BytesReceived) / 1024 / 1024), "###,###,##0.00"))
            TotalBytesToDownload = CDec(Format((CDbl(e.TotalBytesToReceive) / 1024 / 1024), "###,###,##0.00"))

            ' Only the downloaded amount is rounded again to one decimal, so the label reads like
            ' "1.5 MB / 10.00 MB".
            lblProgress.Text = Math.Round(DownloadedBytes, 1) & " MB / " & TotalBytesToDownload & " MB"
        Catch ex As Exception

        End Try
    End Sub
End Class
