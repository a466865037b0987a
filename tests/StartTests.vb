Public Class StartTests
    <Fact>
    Public Sub MainWindowOpens()
        Dim f As New frmMerge
        f.Show()
        Application.DoEvents()
        Assert.True(f.Visible)
        f.Close()
    End Sub
End Class
