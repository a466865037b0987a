Imports System.Drawing.Imaging
Imports System.IO.Compression

Public Class StartTests
    <Fact>
    Public Sub SubMainOpensTheMainWindowAndClosingItEnds()
        Fresh()
        Dim seen As New List(Of String)
        Using dialogs As New Dialogs()
            ' The answer runs once the main window is up: it records which of the listed controls
            ' are visible, then presses Close so that Main can return.
            dialogs.Answer(Sub(main)
                               Dim f As frmMerge = CType(main, frmMerge)
                               For Each c As Control In {f.ActiveListView, f.btnUploadFiles, f.btnUploadFolders, f.btnMergePDF, f.txtMergeFileName, f.txtMergePath, f.grpAdvert, f.pnlAdvert}
                                   If c.Visible Then seen.Add(c.Name)
                               Next
                               Dialogs.Press(f, "Close")
                           End Sub)
            ' Main does not return until the main window is closed.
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
        ' The bytes 0 and 255 check that binary content survives the round trip unchanged.
        File.WriteAllBytes(source & "\sub\b.bin", {0, 1, 2, 3, 255})
        Dim zip As New Zipper(source, root & "\docs.zip", CompressionLevel.Optimal)
        zip.Compress()
        Dim unzip As New Zipper(root & "\docs.zip", root & "\out", CompressionLevel.Optimal)
        unzip.Decompress()
        ' The archive was made with its root folder, so the extracted files sit under out\docs.
        Assert.Equal("first", File.ReadAllText(root & "\out\docs\a.txt"))
        Assert.Equal({CByte(0), CByte(1), CByte(2), CByte(3), CByte(255)}, File.ReadAllBytes(root & "\out\docs\sub\b.bin"))

        ' The caller's choices hold: no root folder, and no overwriting of what exists.
        Dim completed As Integer = 0
        ' Complete is handled only on unzip, and the one Decompress after this is refused, so the
        ' count stays at 0.
        AddHandler unzip.Complete, Sub() completed += 1
        Using dialogs As New Dialogs()
            unzip.OverwriteTarget = False
            dialogs.Answer("OK")
            unzip.Decompress()
            zip.IncludeRootDir = False
            ' OverwriteTarget is not yet False on zip, so this call replaces docs.zip without a
            ' root folder and raises no message; only the two refused calls add the messages
            ' asserted below.
            zip.Compress()
            zip.OverwriteTarget = False
            dialogs.Answer("OK")
            zip.Compress()
            Assert.Equal({"Target file already exists", "Target file already exists"}, dialogs.Messages)
        End Using
        Assert.Equal(0, completed)
        Using archive As New ZipArchive(File.OpenRead(root & "\docs.zip"))
            ' Without the root folder the entry is "a.txt"; archive entry names use "/" as the
            ' separator.
            Assert.DoesNotContain("docs/a.txt", archive.Entries.Select(Function(x) x.FullName))
        End Using
    End Sub

    <Fact>
    Public Sub LoggerAppendsALineToTheLogFile()
        Fresh()
        Logger.LogInfo("First entry", 1)
        Logger.LogInfo("Second entry", 2)
        Dim logFile As String = Directory.GetFiles(MyAppDataFolder & "\Logs", "*.log").Single()
        Dim lines As String() = File.ReadAllLines(logFile)
        Assert.Equal(2, lines.Length)
        Assert.Contains("Second entry", lines(1))
        ' Each entry is written as a line of its own, ending in a space and the number passed with
        ' it.
        Assert.EndsWith(" 2", lines(1))

        ' A log file that cannot be written loses the line, and the program carries on.
        File.Delete(logFile)
        ' A directory with the log file's name makes the next write fail; the test only needs
        ' LogInfo to return without throwing.
        Directory.CreateDirectory(logFile)
        Logger.LogInfo("Third entry", 3)
        Assert.True(Directory.Exists(logFile))
    End Sub

    <Fact>
    Public Sub CryptGivesBackTextWithAccents()
        ' Accented letters fall outside ASCII, so the round trip checks that the text encoding
        ' keeps them.
        Dim text As String = "Résumé of the naïve café"
        Assert.Equal(text, Crypt.Crypto.Decrypt(Crypt.Crypto.Encrypt(text, "phrase"), "phrase"))
    End Sub

    <Fact>
    Public Sub ReplaceColorReachesTheLastRowAndColumn()
        ' Width and height differ, so the loops reach both the last column (x 2) and the last row
        ' (y 1).
        Dim bmp As New Bitmap(3, 2, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.Black)
        End Using
        ReplaceColor(bmp, Color.FromArgb(255, 0, 0, 0), Color.FromArgb(255, 11, 83, 147))
        For y As Integer = 0 To 1
            For x As Integer = 0 To 2
                Assert.Equal(Color.FromArgb(255, 11, 83, 147).ToArgb, bmp.GetPixel(x, y).ToArgb)
            Next
        Next
    End Sub

    <Fact>
    Public Sub NextFileNameNumbersTheNameOrGivesItBackWhenNoneFits()
        Dim folder As String = TestFolder("names")
        File.WriteAllText(folder & "\a.pdf", "")
        Assert.Equal(folder & "\a(1).pdf", GetNextFileName(folder & "\a.pdf"))
        ' A 220-character folder name leaves no room for a numbered name, so GetNextFileName
        ' returns the path it was given even though that file exists.
        Dim deep As String = folder & "\" & New String("d"c, 220)
        Directory.CreateDirectory(deep)
        File.WriteAllText(deep & "\a.pdf", "")
        Assert.Equal(deep & "\a.pdf", GetNextFileName(deep & "\a.pdf"))
    End Sub

    <Fact>
    Public Sub OneDriveAccountsKeepTheirUserName()
        Dim key As String = "Software\Microsoft\OneDrive"
        Try
            Using account As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key & "\Accounts\Business1")
                account.SetValue("DisplayName", "Chambers")
                account.SetValue("UserName", "reader")
                account.SetValue("UserEmail", "reader@example.com")
                account.SetValue("UserFolder", "/home/reader/OneDrive")
            End Using
            ' The four values come back in the order DisplayName, UserName, UserEmail, UserFolder.
            Assert.Equal({"Chambers", "reader", "reader@example.com", "/home/reader/OneDrive"}, LoadOneDriveFolders().Single())
        Finally
            ' Passing False means DeleteSubKeyTree raises no error if the key is already gone.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(key, False)
        End Try
    End Sub
End Class
