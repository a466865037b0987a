Imports System.IO.Compression

Public Class StartTests
    <Fact>
    Public Sub SubMainOpensTheMainWindowAndClosingItEnds()
        Fresh()
        Dim seen As New List(Of String)
        Using dialogs As New Dialogs()
            dialogs.Answer(Sub(main)
                               Dim f As frmMerge = CType(main, frmMerge)
                               For Each c As Control In {f.ActiveListView, f.btnUploadFiles, f.btnUploadFolders, f.btnMergePDF, f.txtMergeFileName, f.txtMergePath, f.grpAdvert, f.pnlAdvert}
                                   If c.Visible Then seen.Add(c.Name)
                               Next
                               Dialogs.Press(f, "Close")
                           End Sub)
            modMerge.Main()
            Assert.Empty(dialogs.Unanswered)
        End Using
        Assert.Equal({"ActiveListView", "btnUploadFiles", "btnUploadFolders", "btnMergePDF", "txtMergeFileName", "txtMergePath", "grpAdvert", "pnlAdvert"}, seen)
        Assert.True(File.Exists(MySettingsFolder & "\Settings.xml"))
    End Sub

    <Fact>
    Public Sub ZipperGivesBackTheFilesOfAFolder()
        Dim root As String = TestFolder("zip")
        Dim source As String = root & "\docs"
        Directory.CreateDirectory(source & "\sub")
        File.WriteAllText(source & "\a.txt", "first")
        File.WriteAllBytes(source & "\sub\b.bin", {0, 1, 2, 3, 255})
        Dim zip As New Zipper(source, root & "\docs.zip", CompressionLevel.Optimal)
        zip.Compress()
        Dim unzip As New Zipper(root & "\docs.zip", root & "\out", CompressionLevel.Optimal)
        unzip.Decompress()
        Assert.Equal("first", File.ReadAllText(root & "\out\docs\a.txt"))
        Assert.Equal({CByte(0), CByte(1), CByte(2), CByte(3), CByte(255)}, File.ReadAllBytes(root & "\out\docs\sub\b.bin"))
    End Sub

    <Fact>
    Public Sub LoggerAppendsALineToTheLogFile()
        Fresh()
        Logger.LogInfo("First entry", 1)
        Logger.LogInfo("Second entry", 2)
        Dim lines As String() = File.ReadAllLines(Directory.GetFiles(MyAppDataFolder & "\Logs", "*.log").Single())
        Assert.Equal(2, lines.Length)
        Assert.Contains("Second entry", lines(1))
        Assert.EndsWith(" 2", lines(1))
    End Sub
End Class
