Option Explicit On
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Text
Imports System.Security.AccessControl
Imports System.Security.Principal

Module modFileSystem

#Region " Declarations "
    ''' <summary>
    ''' Cached hash of losCaseFiles. When it is nonzero, SaveCaseFile compares it with the list's
    ''' current hash code. List hash codes come from Object, so they match only for the same list
    ''' instance, not for equal contents.
    ''' </summary>
    Public CaseFilesHash As Integer

    ''' <summary>
    ''' Fills lpszShortPath with the short form of lpszLongPath and returns the length written, or
    ''' zero when the call fails. Auto selects the ANSI or Unicode entry point for the platform.
    ''' </summary>
    Public Declare Auto Function GetShortPathName Lib "kernel32.dll" Alias "GetShortPathName" (ByVal lpszLongPath As String, ByVal lpszShortPath As System.Text.StringBuilder, ByVal cchBuffer As Integer) As Integer

    ''' <summary>
    ''' Each entry is one String() row. The whole list is written to Tooltips.xml by SaveTooltips.
    ''' </summary>
    Public losTooltips As List(Of String()) = New List(Of String())
    ''' <summary>
    ''' Serialized as a whole to MyDataPruneXmlFile by SaveCaseFile.
    ''' </summary>
    Public losCaseFiles As List(Of String()) = New List(Of String())
    ''' <summary>
    ''' Read from and written to LSW.xml in the matters settings folder by LoadLSWFiles and
    ''' SaveLSWFiles.
    ''' </summary>
    Public losLSWFiles As List(Of String()) = New List(Of String())
    Public ImportBlankWorkSheets As Boolean = True
    ''' <summary>
    ''' The shell icon is resolved from the file on disk, so a missing path is first created as an
    ''' empty file and left in place. Any exception yields Nothing.
    ''' </summary>
    Public Function GetAssociatedIcon(ByVal FilePath As String) As Image
        Dim img As Image = Nothing
        Try
            ' Dispose closes the handle returned by Create, so ExtractAssociatedIcon can open the
            ' new zero-byte file.
            If (Not System.IO.File.Exists(FilePath)) Then System.IO.File.Create(FilePath).Dispose()
            If System.IO.File.Exists(FilePath) Then
                img = Icon.ExtractAssociatedIcon(FilePath).ToBitmap
            Else
                Console.WriteLine()
            End If
        Catch ex As Exception
        End Try
        Return img
    End Function

    ''' <summary>
    ''' Returns True when any access rule on the folder shares at least one bit with accessRights
    ''' and names an account the current user is in the role of. Explicit and inherited rules both
    ''' count.
    ''' </summary>
    Function UserHasDirectoryAccessRights(ByVal path As String, ByVal accessRights As FileSystemRights) As Boolean
        Dim isInRoleWithAccess As Boolean = False

        Try
            Dim di As New DirectoryInfo(path)
            Dim acl As DirectorySecurity = di.GetAccessControl()
            ' Identities are translated to NTAccount so their names can be passed to IsInRole
            ' below.
            Dim rules As AuthorizationRuleCollection = acl.GetAccessRules(True, True, GetType(System.Security.Principal.NTAccount))

            Dim currentUser As WindowsIdentity = WindowsIdentity.GetCurrent()
            Dim principal As New WindowsPrincipal(currentUser)
            For Each rule As AuthorizationRule In rules
                Dim fsAccessRule As FileSystemAccessRule = TryCast(rule, FileSystemAccessRule)
                If fsAccessRule Is Nothing Then Continue For
                ' A partial overlap is enough. For example, asking for Write matches a rule that
                ' carries only WriteData, because Write is several bits combined.
                If (fsAccessRule.FileSystemRights And accessRights) > 0 Then
                    Dim ntAccount As NTAccount = TryCast(rule.IdentityReference, NTAccount)
                    If ntAccount Is Nothing Then Continue For
                    If principal.IsInRole(ntAccount.Value) Then
                        isInRoleWithAccess = True
                    End If
                End If
            Next
        Catch ex As UnauthorizedAccessException
            Return False
        End Try
        Return isInRoleWithAccess
    End Function


    ''' <summary>
    ''' Declared without a type, so the result is an Object. It is True after a write and False on
    ''' an exception. The early exits return Nothing.
    ''' </summary>
    Function SaveCaseFile()
        Try
            Dim CaseFilesXml As String
            Dim IncludeData As Boolean = True
            ' The nonzero Integer converts to True, so a zero hash skips the unchanged-list
            ' shortcut entirely.
            If CaseFilesHash Then
                If losCaseFiles.GetHashCode = CaseFilesHash Then
                    If File.Exists(MyDataPruneXmlFile) Then
                        Exit Function
                    End If
                End If
            End If
            ' Nothing is written when no target path is set or when either bundle flag is on.
            If String.IsNullOrEmpty(MyDataPruneXmlFile) Or sectionsBundle = True Or continuousBundle = True Then Exit Function

            CaseFilesXml = StringExtensions.SerializeToXML(losCaseFiles)
            StringExtensions.SaveTextToFile(CaseFilesXml, MyDataPruneXmlFile)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Kill with the wildcard removes the files directly in sPath, not in subfolders. An error
    ''' whose message mentions "no files" counts as success. Any other error falls through and
    ''' returns the default False.
    ''' </summary>
    Function DeleteFilesInFolder(sPath As String) As Boolean
        Try
            Kill(sPath & "\*.*")
            Return True
        Catch ex As Exception
            If ex.Message.ToLower.Contains("no files") Then Return True
        End Try
    End Function

    ''' <summary>
    ''' Copies files first and then recurses into subfolders. A file that fails is skipped, and the
    ''' copy continues with the next one.
    ''' </summary>
    Public Sub CopyDirectory(ByVal sOriginal As String, ByVal sDestination As String, Optional ByVal IncludeSubfolders As Boolean = True)
        Dim DI As New System.IO.DirectoryInfo(sOriginal)

        ' The destination is created before reading the source, so it exists even when the source
        ' cannot be listed.
        System.IO.Directory.CreateDirectory(sDestination)

        Dim oFiles() As System.IO.FileInfo
        Try
            oFiles = DI.GetFiles
        Catch ex As UnauthorizedAccessException
            Exit Sub
        End Try

        For Each oFile As System.IO.FileInfo In oFiles
            Try
                ' The source prefix is cut from the full name. With sOriginal "C:\A", file
                ' "C:\A\x.txt" and destination "D:\B", this gives "D:\B\\x.txt". GetValidFileName
                ' then rebuilds it as "D:\B\x.txt" and shortens names that would pass 210
                ' characters.
                Dim sNewFile As String = sDestination & "\" & oFile.FullName.Substring(sOriginal.Length)
                sNewFile = modFileSystem.GetValidFileName(sNewFile)
                ' File.Copy with two arguments does not overwrite, so an existing target is
                ' deleted first.
                If File.Exists(sNewFile) Then File.Delete(sNewFile)
                ' Lets the UI process pending messages between files during long copies.
                Application.DoEvents()
                File.Copy(oFile.FullName, sNewFile)
            Catch ex As Exception
                Console.WriteLine()
            End Try
        Next

        If IncludeSubfolders Then
            Try
                ' A failure in one subfolder leaves the loop, so the subfolders after it are not
                ' copied.
                For Each oDirectory As System.IO.DirectoryInfo In DI.GetDirectories
                    CopyDirectory(oDirectory.FullName, sDestination & "\" & oDirectory.FullName.Substring(sOriginal.Length))
                Next
            Catch ex As Exception
                Console.WriteLine()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' The backup keeps only the file name inside MyDataPruneBackupFolder. It is made once and
    ''' never replaced, so it holds the first copy taken. The result is True when a backup already
    ''' exists.
    ''' </summary>
    Public Function BackupSourceDocumentFile(FilePath As String) As Boolean
        Dim bReturn As Boolean = True
        Try
            Dim BackupFilePath As String = MyDataPruneBackupFolder & "\" & IO.Path.GetFileName(FilePath)
            If Not File.Exists(BackupFilePath) Then
                Dim flc As New FileCopy
                flc.CopyFiles(FilePath, BackupFilePath, True, False, False, True, True)
                flc = Nothing
            End If
        Catch ex As Exception
            bReturn = False
        End Try
        Return bReturn
    End Function
    ''' <summary>
    ''' Uses the same path rule as BackupSourceDocumentFile. Sources with the same file name in
    ''' different folders share one backup path.
    ''' </summary>
    Public Function SourceDocumentBackupFileExists(FilePath As String) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim BackupFilePath As String = MyDataPruneBackupFolder & "\" & IO.Path.GetFileName(FilePath)
            If File.Exists(BackupFilePath) Then
                bReturn = True
            End If
        Catch ex As Exception
            bReturn = False
        End Try
        Return bReturn
    End Function
    ''' <summary>
    ''' Returns False when serializing or writing fails, and leaves losLSWFiles unchanged.
    ''' </summary>
    Function SaveLSWFiles() As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim CaseFilesXml As String
            Dim path = MyDataPruneMattersSettingsFolder & "\LSW.xml"
            CaseFilesXml = StringExtensions.SerializeToXML(losLSWFiles)
            StringExtensions.SaveTextToFile(CaseFilesXml, path)
            bReturn = True
        Catch ex As Exception

        End Try
        Return bReturn
    End Function
    ''' <summary>
    ''' A missing LSW.xml is created from the current list. Any error leaves losLSWFiles as it was.
    ''' </summary>
    Sub LoadLSWFiles()
        Try
            Dim path = MyDataPruneMattersSettingsFolder & "\LSW.xml"
            If File.Exists(path) Then
                Dim streamReader As New StreamReader(path)
                Dim loadvalue As String
                loadvalue = streamReader.ReadToEnd()
                streamReader.Close()
                streamReader.Dispose()
                losLSWFiles = StringExtensions.DeSerializeFromXML(loadvalue, GetType(System.Collections.Generic.List(Of String())))
                ' Keeps the list usable for Add when the XML deserializes to nothing.
                If losLSWFiles Is Nothing Then losLSWFiles = New List(Of String())
            Else
                SaveLSWFiles()
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Adds "(1)", "(2)" and so on until a free name is found. For example, if "C:\T\a.pdf" exists,
    ''' "C:\T\a(1).pdf" is tried next. A path that does not yet exist is returned unchanged.
    ''' </summary>
    Function GetNextFileName(sAttachment As String) As String
        Dim Returnfilename As String = sAttachment
        Try
            Dim i As Integer = 1
            Dim suffix As String
            Dim sFile As String
            Do While File.Exists(sAttachment)
                suffix = "(" & i & ")"
                sFile = modFileSystem.GetValidFileName(sAttachment, 210, suffix)
                ' The same path back means no shorter name could be made, so there is none to try.
                If sFile.Equals(sAttachment) Then Exit Do
                If Not File.Exists(sFile) Then
                    Returnfilename = sFile
                    Exit Do
                End If
                i = i + 1
            Loop
        Catch ex As Exception

            Console.WriteLine()
        End Try
        Return Returnfilename
    End Function


    ''' <summary>
    ''' Returns True also when the file is already absent. A backup is copied first only when
    ''' BackupFolder is given and exists. Errors are shown in a message box and return False.
    ''' </summary>
    Function FileDelete(fileName As String, Optional BackupFolder As String = Nothing) As Boolean
        Dim bReturn As Boolean = False
        Try
            If IO.File.Exists(fileName) Then
                If Not String.IsNullOrEmpty(BackupFolder) Then
                    If System.IO.Directory.Exists(BackupFolder) Then
                        Dim BackupFilePath As String = BackupFolder & "\" & IO.Path.GetFileName(fileName)
                        Dim flc As New FileCopy
                        flc.CopyFiles(fileName, BackupFilePath, True, False, False, True, True)
                        flc = Nothing
                    End If
                End If
                File.Delete(fileName)
            End If
            bReturn = True
        Catch ex As Exception
            Dim emsg As String = "Error deleting file: " & ex.Message
            ' For PDFs, the message adds a hint that the file may be open in a PDF reader.
            If fileName.ToLower.EndsWith(".pdf") Then emsg &= vbCrLf & vbCrLf & "Please check that this file is not open in ADOBE Reader."
            MsgBox(emsg, MsgBoxStyle.Critical, My.Application.Info.ProductName)
        End Try
        Return bReturn
    End Function
    ''' <summary>
    ''' Saves the tooltip list and then the LSW list. The result is True only when both saves
    ''' succeed.
    ''' </summary>
    Function SaveTooltips() As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim path = MyAppDataFolder & "\Tooltips.xml"
            Dim tooltipsXml = StringExtensions.SerializeToXML(losTooltips)
            StringExtensions.SaveTextToFile(tooltipsXml, path)
            bReturn = True
        Catch ex As Exception

        End Try
        ' SaveLSWFiles runs even when the tooltip save failed.
        bReturn = SaveLSWFiles() And bReturn
        Return bReturn
    End Function
    ''' <summary>
    ''' Returns an Object. Each pass i replaces the first space at or after position MaxLineLen*i
    ''' with a line break. The number of passes comes from the original length: 150 characters with
    ''' the default 70 gives 2.14, so two passes, breaking near characters 70 and 140.
    ''' </summary>
    Function WordWrap(Text As String, Optional MaxLineLen As Integer = 70)
        Dim i As Integer, n = Len(Text) / MaxLineLen
        For i = 1 To n
            ' Replace with a start position returns only the text from that position on. The first
            ' MaxLineLen*i-1 characters are therefore joined back in front.
            Text = Mid(Text, 1, MaxLineLen * i - 1) & Replace(Text, " ", vbCrLf, MaxLineLen * i, 1, vbTextCompare)
        Next
        WordWrap = Text
    End Function
    ''' <summary>
    ''' Each entry is {DisplayName, UserName, UserEmail, UserFolder}, in that order, taken from the
    ''' per-account subkeys under the current user. Subkeys without a DisplayName are skipped. The
    ''' result is an empty list when the key is absent. On an error, the entries found so far are
    ''' returned.
    ''' </summary>
    Function LoadOneDriveFolders() As List(Of String())
        Dim losOneDriveFolders As New List(Of String())
        Try
            Dim regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\OneDrive\Accounts")
            If regKey IsNot Nothing Then
                If regKey.SubKeyCount > 0 Then
                    For Each skn In regKey.GetSubKeyNames
                        Dim regSubKey = regKey.OpenSubKey(skn)
                        Dim sValue = regSubKey.GetValue("DisplayName")
                        If Not String.IsNullOrEmpty(sValue) Then
                            Dim sUser = regSubKey.GetValue("UserName")
                            Dim sUserFolder = regSubKey.GetValue("UserFolder")
                            Dim sEmail = regSubKey.GetValue("UserEmail")
                            losOneDriveFolders.Add({sValue, sUser, sEmail, sUserFolder})
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
        End Try
        Return losOneDriveFolders
    End Function
    ''' <summary>
    ''' Cleans the file-name part and keeps the result within maxLen by cutting the end of the name.
    ''' For example, with a 180-character folder, a 40-character name and ".pdf", the length is 225.
    ''' The name is cut by 15, giving 210. If the cut is longer than the name, Mid raises an error
    ''' and filePath comes back unchanged.
    ''' </summary>
    Function GetValidFileName(filePath As String, Optional maxLen As Integer = 210, Optional suffix As String = "") As String
        Dim NewFilePath As String = Nothing
        Try
            Dim ext As String = ""
            Dim folderName As String = ""
            Dim fileName As String = ""
            Dim arParts As String()
            ' The extension is the text after the last dot of the last segment. Without a dot it
            ' stays empty.
            arParts = Split(filePath.Substring(filePath.LastIndexOf("\") + 1), ".")
            If arParts.Length > 1 Then
                ext = "." & arParts(arParts.Length - 1)
            End If

            arParts = Split(filePath, "\")
            fileName = arParts(arParts.Length - 1).Replace(ext, "")
            arParts(arParts.Length - 1) = ""
            ' Rejoining the segments with an emptied last one and trimming the backslashes also
            ' collapses doubled separators at the end of the folder.
            folderName = Join(arParts, "\").TrimEnd("\")
            ' Only the name is cleaned. Folder segments keep their characters.
            fileName = RemoveInvalidFileNameChars(fileName, "_")

            Dim NewFilePart As String = folderName & "\" & fileName & suffix & ext

            If NewFilePart.Length <= maxLen Then
                NewFilePath = NewFilePart
            Else
                Dim TrimFromFileName As Integer = NewFilePart.Length - maxLen
                NewFilePath = folderName & "\" & Mid(fileName, 1, fileName.Length - TrimFromFileName) & suffix & ext
                Dim i As Integer = 1
                ' Only in the shortened case is the disk checked. A clash there replaces any
                ' caller suffix with "(1)", "(2)" and so on.
                Do While IO.File.Exists(NewFilePath)
                    suffix = "(" & i & ")"
                    NewFilePath = folderName & "\" & Mid(fileName, 1, fileName.Length - TrimFromFileName) & suffix & ext
                    i = i + 1
                Loop
            End If
        Catch ex As Exception
            Console.WriteLine()
            NewFilePath = filePath
        End Try
        Return NewFilePath
    End Function
    ''' <summary>
    ''' First replaces the platform's invalid file-name characters with ReplaceInvalidCharWith. It
    ''' then applies a fixed mapping and trims. For example, "Tab #3?" becomes "Tab #3_" and then
    ''' "Tab No3_".
    ''' </summary>
    Function RemoveInvalidFileNameChars(UserInput As String, Optional ReplaceInvalidCharWith As String = "_") As String
        Try
            For Each i In IO.Path.GetInvalidFileNameChars
                UserInput = UserInput.Replace(i, ReplaceInvalidCharWith)
            Next

            ' These replacements ignore ReplaceInvalidCharWith: "%", "|", "*" and "?" always
            ' become "_".
            UserInput = Replace(UserInput, ":", "").Replace("\", "").Replace("/", "").Replace("#", "No").Replace("%", "_").Replace("|", "_").Replace("*", "_").Replace("?", "_").Trim
        Catch ex As Exception

        End Try
        Return UserInput
    End Function
    ''' <summary>
    ''' When the Tabs/TrimTrailingPageNos setting is on, a trailing three-digit page number in
    ''' brackets is removed. For example, "Letter (012)" becomes "Letter". Text without that ending
    ''' is returned as given.
    ''' </summary>
    Private Function CleanDocumentIndexText(DocumentIndexText As String) As String
        Dim OutputText As String = DocumentIndexText
        Try
            If Not String.IsNullOrEmpty(DocumentIndexText) Then
                ' In Like, each "#" matches one digit, so exactly three digits inside brackets
                ' must end the text.
                If DocumentIndexText.ToLower Like "*(###)" Then
                    Dim boolTrimTrailingPageNos As Boolean = GetXmlFileValue("Tabs", "TrimTrailingPageNos", "False")
                    If boolTrimTrailingPageNos Then
                        OutputText = Mid(DocumentIndexText, 1, Len(DocumentIndexText) - 5).Trim
                    End If
                End If

            End If
        Catch ex As Exception
        End Try
        Return OutputText
    End Function
    Public Function GetShortFileName(ByVal filespec As String) As String
        ' Purpose:   Get the short form of a long filename with path
        ' Arguments: filespec - a file name with or without path.
        Dim shortPath As String = filespec
        Try
            ' For a String, comparing with Nothing is also True for "", so an empty input returns
            ' "".
            If shortPath = Nothing Then
                shortPath = ""
            Else
                Dim sb As New StringBuilder(255)
                ' The buffer holds 255 characters. A zero result leaves the input path as it was.
                If GetShortPathName(filespec, sb, sb.Capacity) > 0 Then shortPath = sb.ToString()
            End If
        Catch ex As Exception
        End Try
        Return shortPath
    End Function

    ''' <summary>
    ''' Maps a source folder to its bundle folder by case-insensitive text replacement.
    ''' "X:\M\Documents\Tab 1" becomes "X:\M\Court Bundles\Tab 1", and "\Source Documents" is the
    ''' second choice. The folder is valid only when it holds Documents.xml.
    ''' </summary>
    Public Function IsValidCourtbundlesSourceFolder(CourtbundlesImportSource As String) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim bundleFolder As String = Replace(CourtbundlesImportSource, "\Documents\Tab", "\Court Bundles\Tab",,, CompareMethod.Text)
            If Not Directory.Exists(bundleFolder) Then
                ' The second replacement starts again from the original path, not from the first
                ' attempt.
                bundleFolder = Replace(CourtbundlesImportSource, "\Source Documents", "\Court Bundles",,, CompareMethod.Text)
            End If
            If Directory.Exists(bundleFolder) Then
                Dim xmlDocumentsPath As String = bundleFolder & "\Documents.xml"
                If File.Exists(xmlDocumentsPath) Then
                    bReturn = True
                End If
            End If
        Catch ex As Exception
        End Try
        Return bReturn
    End Function
    ''' <summary>
    ''' Uses the same folder mapping as IsValidCourtbundlesSourceFolder. Returns the rows of
    ''' Documents.xml, or an empty list when the file is missing or unreadable.
    ''' </summary>
    Private Function GetImportFiles(importFolder As String) As List(Of String())
        Dim losImportFiles As New List(Of String())
        Try
            Dim bundleFolder As String = Replace(importFolder, "\Documents\Tab", "\Court Bundles\Tab",,, CompareMethod.Text)
            If Not Directory.Exists(bundleFolder) Then
                bundleFolder = Replace(importFolder, "\Source Documents", "\Court Bundles",,, CompareMethod.Text)
            End If
            If Directory.Exists(bundleFolder) Then
                Dim xmlDocumentsPath As String = bundleFolder & "\Documents.xml"
                If File.Exists(xmlDocumentsPath) Then
                    Dim streamReader As New StreamReader(xmlDocumentsPath)
                    Dim loadvalue As String
                    loadvalue = streamReader.ReadToEnd()
                    streamReader.Close()
                    streamReader.Dispose()
                    Dim losDocuments As List(Of String()) = StringExtensions.DeSerializeFromXML(loadvalue, GetType(System.Collections.Generic.List(Of String())))
                    If losDocuments Is Nothing Then
                        losDocuments = New List(Of String())
                    End If
                    losImportFiles = losDocuments
                End If
            End If
        Catch ex As Exception
        End Try
        Return losImportFiles
    End Function
    ''' <summary>
    ''' Creates the target's parent first, because Directory.Move needs it. "D:\A\B\C" creates
    ''' "D:\A\B". A two-segment target such as "D:\X" has only the root as its parent, so the step
    ''' is skipped.
    ''' </summary>
    Public Function DirectoryMove(pathSource As String, pathTarget As String) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim arVals As String() = Split(pathTarget, "\")
            If arVals.Length > 2 Then
                arVals(arVals.Length - 1) = ""
                Dim pathParent As String = Join(arVals, "\").TrimEnd("\")
                Directory.CreateDirectory(pathParent)
            End If
            Directory.Move(pathSource, pathTarget)
            bReturn = True
        Catch ex As Exception
        End Try
        Return bReturn

    End Function
    ''' <summary>
    ''' Moves the files and then the subfolders. An error stops the move and returns False, leaving
    ''' the items already moved in the target.
    ''' </summary>
    Public Function MoveAllItems(fromPath As String, toPath As String) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim toDir As DirectoryInfo = New DirectoryInfo(toPath)
            If Not toDir.Exists Then
                toDir.Create()
            End If
            Dim fromDir As DirectoryInfo = New DirectoryInfo(fromPath)
            For Each fromFile As FileInfo In fromDir.GetFiles
                fromFile.MoveTo(Path.Combine(toPath, fromFile.Name))
            Next

            For Each subDir As DirectoryInfo In fromDir.GetDirectories()
                ' The target may lie inside fromPath and is created before the listing, so it is
                ' skipped to avoid moving it into itself. The match is case-insensitive but needs
                ' the same path text.
                If Not subDir.FullName.ToLower.Equals(toPath.ToLower) Then
                    subDir.MoveTo(Path.Combine(toPath, subDir.Name))
                End If

            Next
            bReturn = True
        Catch ex As Exception
            Console.WriteLine()
        End Try
        Return bReturn

    End Function
    ''' <summary>
    ''' Copies in 524288-byte blocks, with both files opened exclusively. An existing destination is
    ''' overwritten. Any failure returns False and can leave a partial destination.
    ''' </summary>
    Public Function FCopy(ByVal source As String, ByVal destination As String, Optional SetTimeStamp As Boolean = False) As Boolean

        Dim bOK As Boolean = True

        Try

            Dim bufferSize As Integer = CInt(2 ^ 19) 'CInt 512KB

            Dim buffer As Byte() = New Byte(bufferSize - 1) {}

            Using reader As New FileStream(source, FileMode.Open, FileAccess.Read, FileShare.None, bufferSize)

                Using binaryReader As New BinaryReader(reader)

                    Using writer As New FileStream(destination, FileMode.Create, FileAccess.Write, FileShare.None, bufferSize)

                        Using binaryWriter As New BinaryWriter(writer)

                            While True

                                Dim bytesRead As Integer = binaryReader.Read(buffer, 0, bufferSize)

                                ' Read returns zero only at the end of the source.
                                If bytesRead = 0 Then
                                    Exit While
                                End If

                                binaryWriter.Write(buffer, 0, bytesRead)

                            End While

                        End Using

                    End Using

                End Using

            End Using

        Catch

            bOK = False

        End Try

        ' The timestamp is copied only after a good copy. A failure here is ignored and does not
        ' change the result.
        If bOK And SetTimeStamp Then
            Try
                Dim sourcedate As DateTime = File.GetLastWriteTime(source)

                File.SetLastWriteTime(destination, sourcedate)
            Catch ex As Exception

            End Try
        End If

        Return bOK

    End Function
    ''' <summary>
    ''' Tries an exclusive read/write open. Any failure counts as in use, including a missing file,
    ''' a read-only file or denied access.
    ''' </summary>
    Public Function IsFileInUse(ByVal sFile As String) As Boolean
        Try
            Using fileStream As FileStream = New FileStream(sFile, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            End Using
        Catch ex As Exception
            Return True
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Creates the folder and its parents; an existing folder is left as it is.
    ''' </summary>
    Public Sub CreateFolder(folderPath As String)
        Directory.CreateDirectory(folderPath)
    End Sub
    ''' <summary>
    ''' Returns True only when the folder is gone after the delete. A non-empty folder with
    ''' Recursive False raises an error, which is shown only when Notify is set.
    ''' </summary>
    Public Function DeleteDirectory(dirPath As String, Recursive As Boolean, Optional Notify As Boolean = True) As Boolean
        Try
            DeleteDirectory = False
            Directory.Delete(dirPath, Recursive)
            If Directory.Exists(dirPath) Then
                Console.WriteLine()
            Else
                DeleteDirectory = True
            End If
        Catch ex As Exception
            If Notify Then
                MsgBox(ex.Message)
            End If
        End Try

    End Function

#End Region
End Module
