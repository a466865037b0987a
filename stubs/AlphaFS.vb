' Stand-in for AlphaFS: the registry serves it, but its Win32 calls fail on Linux. Only the call
' the program makes, answered from System.IO.
Namespace Alphaleonis.Win32.Filesystem

    Public NotInheritable Class File
        Public Shared Function GetFileSystemEntryInfo(path As String) As FileSystemEntryInfo
            If Not IO.File.Exists(path) AndAlso Not IO.Directory.Exists(path) Then Throw New IO.FileNotFoundException("File not found.", path)
            Return New FileSystemEntryInfo(IO.File.GetLastWriteTimeUtc(path))
        End Function
    End Class

    Public Class FileSystemEntryInfo
        Private ReadOnly _lastWriteTimeUtc As Date

        Friend Sub New(lastWriteTimeUtc As Date)
            _lastWriteTimeUtc = lastWriteTimeUtc
        End Sub

        Public ReadOnly Property LastWriteTimeUtc As Date
            Get
                Return _lastWriteTimeUtc
            End Get
        End Property
    End Class

End Namespace
