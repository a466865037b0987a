' Compresses a file or directory tree into a zip archive, or extracts a zip archive into a folder,
' and reports status, progress, completion and cancellation through events. Compress lists the
' source files into _sessionFiles, sums their sizes into _sessionLength and works out a root
' prefix to strip from entry names, then Zip copies each file into the archive in 1 MiB chunks.
' Decompress sums the uncompressed entry sizes from the archive, then Unzip writes each entry
' under the target folder. Both copy loops work out a percentage from bytes copied over
' _sessionLength, and they check Cancel after every chunk.
Imports System.IO.Compression

Public Class Zipper

#Region " CLASSENA EVENTI "

  Public Event Progress(ByVal percent As Integer)
  Public Event StatusChanged(ByVal status As String)
  Public Event Complete()
  Public Event Canceled()

#End Region

#Region " LASTNOSTI "

  Private _cancel As Boolean
  Public Property Cancel() As Boolean
    Get
      Return _cancel
    End Get
    Set(ByVal value As Boolean)
      ' Once cancellation is set, the setter ignores any later assignment, including False. Only
      ' Compress and Decompress clear the flag, because they write the field directly.
      If _cancel = True Then Return
      _cancel = value
    End Set
  End Property

  Private _compression As CompressionLevel
  Public Property CompressionLevel() As CompressionLevel
    Get
      Return _compression
    End Get
    Set(ByVal value As CompressionLevel)
      _compression = value
    End Set
  End Property

  Private _target As String
  Public Property TargetURL() As String
    Get
      Return _target
    End Get
    Set(ByVal value As String)
      _target = value
    End Set
  End Property

  Private _source As String
  Public Property SourceURL() As String
    Get
      Return _source
    End Get
    Set(ByVal value As String)
      _source = value
    End Set
  End Property

  Private _isDir As Boolean
  Public ReadOnly Property SourceIsDirectory
    Get
      Return _isDir
    End Get
  End Property

  Private _includeRootDir As Boolean = True
  Public Property IncludeRootDir() As Boolean
    Get
      Return _includeRootDir
    End Get
    Set(ByVal value As Boolean)
      _includeRootDir = value
    End Set
  End Property

  Private _OverwriteTarget As Boolean
  Public Property OverwriteTarget() As Boolean
    Get
      ' Reads _overwrite rather than _OverwriteTarget, so it reports True before it is ever set,
      ' because _overwrite starts as Always.
      Return _overwrite = Overwrite.Always
    End Get
    Set(ByVal value As Boolean)
      _OverwriteTarget = value
      If _OverwriteTarget Then
        _overwrite = Overwrite.Always
      Else
        _overwrite = Overwrite.Never
      End If
    End Set
  End Property

  ''' <summary>
  ''' With the default Always, an existing archive or existing extracted files are replaced unless
  ''' OverwriteTarget is set to False.
  ''' </summary>
  Private _overwrite As Zipper.Overwrite = Overwrite.Always

  Private _sessionLength As Long
  Private _sessionFiles() As String
  Private _rootDir As String

#End Region

#Region " METODE "

  Public Enum Overwrite
    Always
    Never
  End Enum

  Public Sub New(ByVal Source As String, ByVal Target As String, ByVal CompressionLevel As CompressionLevel)
    _target = Target
    Me._compression = CompressionLevel
    _cancel = False

    'Get the source file type. is it a file or a directory? does it exist at all?
    If IsDir(Source) = 1 Then
      Throw New Exception("Source file or directory doesn't exist or cannot be accessed.")
    Else
      ' The Short converts to Boolean as any non-zero becomes True, so -1 gives True (directory)
      ' and 0 gives False (file).
      _isDir = IsDir(Source)
      _source = Source
    End If
  End Sub

  ''' <summary>
  ''' Adds up the sizes of the session files to use as the progress total. If any file can't be
  ''' read, it shows a message box naming that file, sets Cancel and returns the partial sum, so
  ''' Compress then stops as canceled.
  ''' </summary>
  Private Function GetSessionLength() As Long
    Dim Length As Long = 0
    Dim CurrentFile As String = ""
    Try
      'get file(s) lengths for the progress bar
      For Each file As String In _sessionFiles
        CurrentFile = file
        Dim fileLength As Long = (New IO.FileInfo(file)).Length
        Length += fileLength
        If Me.Cancel Then Exit For
      Next
    Catch ex As Exception
      Console.WriteLine()
      MsgBox(ex.Message & vbCrLf & vbCrLf & CurrentFile, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.ProductName)
      Me.Cancel = True

    End Try

    Return Length
  End Function
  Private Function GetEntriesLength() As Long
    Dim Length As Long = _sessionFiles.Sum(Function(file) New IO.FileInfo(file).Length)
    Return Length
  End Function

  ''' <summary>
  ''' Returns a Short rather than a Boolean so that a path that doesn't exist can be told apart from
  ''' a file or a directory.
  ''' </summary>
  Private Function IsDir(ByVal source As String) As Short
    ' Determine whether the path referring to a file or a directory.
    If IO.File.Exists(source) Then
      ' Source path points to a file.
      Return 0 'file
    ElseIf IO.Directory.Exists(source) Then
      ' Source path points to a directory.
      Return -1 'directory
    Else
      Return 1 'doesn't exist!
    End If
  End Function
  ''' <summary>
  ''' Assigns and returns the same value, so the While conditions can store the read count and test
  ''' it in one expression.
  ''' </summary>
  Private Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
    target = value
    Return value
  End Function
  Public Sub Compress()
    RaiseEvent StatusChanged("Gathering required information")
    ' OverwriteTarget and IncludeRootDir keep the values set beforehand.
    _compression = CompressionLevel
    ' Writes the field directly because the Cancel setter can't turn a cancellation from an
    ' earlier run back off.
    _cancel = False

    'Get the source file type. is it a file or a directory? does it exist at all?
    If IsDir(_source) = 1 Then
      Throw New Exception("Source file or directory doesn't exist or cannot be accessed.")
    Else
      _isDir = IsDir(_source)
    End If

    'get files to compress
    If SourceIsDirectory Then
      ' Collects files from every subdirectory. Empty folders produce no entries, because only
      ' files are listed.
      _sessionFiles = IO.Directory.GetFiles(SourceURL, "*", IO.SearchOption.AllDirectories)
    Else
      _sessionFiles = New String() {SourceURL}
    End If

    RaiseEvent StatusChanged("Examining files")
    'get session length (all the files' length)
    _sessionLength = GetSessionLength()

    If Me.Cancel Then

      RaiseEvent Canceled()
      RaiseEvent StatusChanged("Cancelled")
      RaiseEvent Progress(100)
      Exit Sub
    End If

    'set root directory of files
    If SourceIsDirectory And Not IncludeRootDir Then
      ' With the root folder left out, the whole source path is the prefix. For example, for
      ' C:\data\docs the entry for C:\data\docs\a.txt becomes a.txt.
      _rootDir = SourceURL & "\"
    Else
      ' Drops the last path segment. For example, C:\data\docs gives C:\data\, so entries become
      ' docs\a.txt, and a single file C:\data\a.txt becomes a.txt.
      _rootDir = String.Join("\", SourceURL.Split("\"c).ToArray(), 0, SourceURL.Split("\"c).ToArray().Length - 1) & "\"
    End If

    'now sourcefiles contain file(s) waiting to be zipped

    'create zip and process
    RaiseEvent StatusChanged("Compressing")
    ' If Zip throws, for example because the target exists under Never, the error is shown and
    ' neither Complete nor Canceled is raised.
    Try
      Zip()
    Catch ex As Exception
      MsgBox(ex.Message)
      Exit Sub
    End Try
    If Me.Cancel Then

      RaiseEvent Canceled()
      RaiseEvent StatusChanged("Cancelled")
      RaiseEvent Progress(100)
      Exit Sub
    End If

    RaiseEvent Complete()
    RaiseEvent StatusChanged("Complete")
  End Sub

  ''' <summary>
  ''' Treats SourceURL as the archive to read and TargetURL as the destination folder.
  ''' </summary>
  Public Sub Decompress()
    RaiseEvent StatusChanged("Gathering required information")

    _cancel = False

    RaiseEvent StatusChanged("Examining files")
    'get session length (all the files' length)
    _sessionLength = GetEntriesLengthFromArchive()

    RaiseEvent StatusChanged("Decompressing")
    Try
      Unzip()
    Catch ex As Exception
      MsgBox(ex.Message)
      Exit Sub
    End Try

    If Me.Cancel Then

      RaiseEvent Canceled()
      RaiseEvent StatusChanged("Cancelled")
      RaiseEvent Progress(100)
      Exit Sub
    End If

    RaiseEvent Complete()
    RaiseEvent StatusChanged("Complete")
  End Sub
  Private Sub Zip()

    If Me.Cancel Then Exit Sub

    'file buffer
    Dim bufferBytes As Integer = 1024 * 1024
    Dim buffer(bufferBytes - 1) As Byte
    Dim CurrentZipEntry As ZipArchiveEntry
    Dim bytesRead As Long
    Dim bytesReadSum As Long
    Dim CurrentProgress As Short = 0
    Dim PreviousProgress As Short = 0

    'delete current existing archive file
    If IO.File.Exists(_target) And _overwrite = Overwrite.Never Then
      Throw New Exception("Target file already exists")
    End If
    ' Required before CreateNew below, which fails if the file already exists.
    IO.File.Delete(_target)


    'create archive
    Using TargetFileStream As New IO.FileStream(_target, IO.FileMode.CreateNew, IO.FileAccess.Write)
      Using targetArchive As New ZipArchive(TargetFileStream, ZipArchiveMode.Create)
        CurrentZipEntry = Nothing
        For Each filename As String In _sessionFiles
          Try
            Using sourceFileStream As IO.FileStream = IO.File.Open(filename, IO.FileMode.Open, IO.FileAccess.Read)
              ' Entry names are the full paths with the _rootDir prefix removed through Replace,
              ' so they keep any subfolder structure below the root.
              CurrentZipEntry = targetArchive.CreateEntry(filename.Replace(_rootDir, ""), _compression)
              Using zipEntryStream As IO.Stream = CurrentZipEntry.Open()
                'zipping file
                While InlineAssignHelper(bytesRead, sourceFileStream.Read(buffer, 0, buffer.Length - 1)) > 0
                  zipEntryStream.Write(buffer, 0, bytesRead)
                  bytesReadSum += bytesRead
                  ' For example, with a total of 4,000,000 bytes and 1,048,575 copied, 100 /
                  ' 4,000,000 × 1,048,575 ≈ 26.2, which becomes 26. The event fires only when the
                  ' whole-number percentage changes.
                  CurrentProgress = CInt(100 / _sessionLength * bytesReadSum)
                  If CurrentProgress <> PreviousProgress Then
                    PreviousProgress = CurrentProgress
                    RaiseEvent Progress(CurrentProgress)
                  End If
                  If Me.Cancel Then Exit While
                End While
              End Using
            End Using
          Catch ex As Exception
            ' The skipped file's size is still counted, so progress can still reach 100. The error
            ' goes to the console and the loop moves on to the next file.
            bytesReadSum += (New IO.FileInfo(filename).Length)
            Console.WriteLine(String.Format("Unable to add file to archive: {0} Error:{1}", filename, ex.Message))
          End Try

          If Me.Cancel Then Exit For
        Next
      End Using
    End Using


    'delete incomplete archive
    If Me.Cancel Then IO.File.Delete(_target)

  End Sub
  Private Sub Unzip()
    Dim bytesRead As Long
    Dim bytesReadSum As Long
    If Me.Cancel Then Exit Sub
    Try

      'file buffer
      Dim bufferBytes As Integer = 1024 * 1024
      Dim buffer(bufferBytes - 1) As Byte
      Dim CurrentProgress As Short = 0
      Dim PreviousProgress As Short = 0

      'open archive for reading
      Using fs As IO.FileStream = New IO.FileStream(_source, IO.FileMode.Open, IO.FileAccess.Read)
        Using targetArchive As New System.IO.Compression.ZipArchive(fs, ZipArchiveMode.Read)
          ' The trailing separator means a prefix match only accepts paths inside the target
          ' folder, not a sibling folder whose name starts the same way.
          Dim BaseDir As String = IO.Path.GetFullPath(String.Format("{0}\", _target))

          For Each entry As ZipArchiveEntry In targetArchive.Entries
            ' The empty second placeholder adds nothing, so the result is the target, a backslash
            ' and the entry name with forward slashes turned into backslashes.
            Dim DestinationPath As String = String.Format("{0}{1}\{2}", _target, "", entry.FullName.Replace("/", "\"))
            ' Entries whose resolved full path falls outside BaseDir, such as names that contain
            ' ..\, are skipped without being written.
            If Not IO.Path.GetFullPath(DestinationPath).StartsWith(BaseDir, StringComparison.OrdinalIgnoreCase) Then Continue For
            ' A directory entry (trailing backslash) is its own folder, and a file entry uses its
            ' parent folder.
            Dim DestinationDir As String = IIf(DestinationPath.EndsWith("\"), DestinationPath, IO.Directory.GetParent(DestinationPath).ToString())

            ' Directory entries write nothing themselves. Folders are created only when a file
            ' inside them is extracted.
            If DestinationPath.EndsWith("\") Then

            Else

              If IO.File.Exists(DestinationPath) Then
                Select Case _overwrite
                  Case Overwrite.Always
                    IO.File.Delete(DestinationPath)
                  Case Overwrite.Never
                    ' Under Never, the first existing file stops extraction. Files already written
                    ' stay in place, and Decompress shows the message.
                    Throw New Exception("Target file already exists")
                End Select
              End If
              'create target dir
              If Not IO.Directory.Exists(DestinationDir) Then IO.Directory.CreateDirectory(DestinationDir)

              'unzip file
              Using zipEntryStream As System.IO.Stream = entry.Open()
                ' Create truncates or creates the file. Any existing file was already dealt with
                ' by the overwrite check above.
                Using targetStream As New IO.FileStream(DestinationPath, IO.FileMode.Create)
                  While InlineAssignHelper(bytesRead, zipEntryStream.Read(buffer, 0, buffer.Length - 1)) > 0
                    targetStream.Write(buffer, 0, bytesRead)
                    bytesReadSum += bytesRead
                    ' Uses the same percentage formula as Zip, but over the uncompressed total
                    ' from GetEntriesLengthFromArchive.
                    CurrentProgress = CInt(100 / _sessionLength * bytesReadSum)
                    If CurrentProgress <> PreviousProgress Then
                      PreviousProgress = CurrentProgress
                      RaiseEvent Progress(CurrentProgress)
                    End If
                    If Me.Cancel Then Exit While
                  End While
                End Using
              End Using
              If Me.Cancel Then Exit For
            End If
          Next
        End Using
      End Using

    Catch ex As Exception
      ' Decompress reports the failure instead of Complete.
      Throw
    End Try

  End Sub

  ''' <summary>
  ''' Errors are swallowed, so an archive that can't be read returns 0 or a partial sum. The failure
  ''' then surfaces when Unzip opens the archive.
  ''' </summary>
  Private Function GetEntriesLengthFromArchive() As Long
    Dim Length As Long
    Try
      Using fs As IO.FileStream = New IO.FileStream(_source, IO.FileMode.Open, IO.FileAccess.Read)
        Using targetArchive As New System.IO.Compression.ZipArchive(fs, ZipArchiveMode.Read)
          For Each entry As ZipArchiveEntry In targetArchive.Entries
            Length += entry.Length
          Next
        End Using
      End Using
      Return Length
    Catch ex As Exception
    End Try
    Return Length
  End Function

#End Region

End Class
