Imports System.Net

Module modUpdate
    ''' <summary>
    ''' Reads the version that the online folder offers (Settings/Version.txt). With checkOnly it
    ''' only tells whether that version is newer than this one, handing it back in msg; without, it
    ''' shows frmUpdate, which downloads the setup through frmDownloadUpdate, and hands the
    ''' downloaded file's path back in msg. bIsUpdated tells whether this version is the latest.
    ''' </summary>
    Public Function UpdateAvailable(ByRef msg As String, ByRef bIsUpdated As Boolean, checkOnly As Boolean) As Boolean
        Try
            Dim offered As Version
            Using client As New WebClient()
                offered = New Version(client.DownloadString(MyPDFBookmarksOnlineURL & "Settings/Version.txt").Trim)
            End Using
            bIsUpdated = offered <= My.Application.Info.Version
            If bIsUpdated Then Return False
            If checkOnly Then
                msg = offered.ToString
                Return True
            End If
            Using f As New frmUpdate
                f.NewVersion = offered.ToString
                f.DownloadUrl = MyPDFBookmarksOnlineURL & "PDF-Bookmarks-Setup.exe"
                If f.ShowDialog() = DialogResult.Yes Then
                    msg = f.Tag
                    Return True
                End If
            End Using
        Catch ex As Exception
            msg = ex.Message
        End Try
        Return False
    End Function
End Module
