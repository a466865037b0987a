' Wraps the Windows shell file-operation call for copying and deleting files. CopyFiles hands its
' source, target and last-modified option to FCopy and turns any exception into False. DeleteFiles
' passes only paths with an extension on to Delete. Delete builds the shell flags and the argument
' structure, then calls the ANSI shell function. It reports success when that call returns zero.
Imports System.Runtime.InteropServices
Imports System.IO

Class FileCopy


    ''' <summary>
    ''' Holds both operation codes, used as wFunc, and option bits, used in fFlags. The two kinds
    ''' share one enum but go into different struct fields.
    ''' </summary>
    Private Enum FO_Func As Short
        FO_COPY = &H2
        FO_DELETE = &H3
        FO_MOVE = &H1
        FO_RENAME = &H4
        FOF_ALLOWUNDO = &H40
        FOF_NOCONFIRMATION = &H10
        FOF_NOCONFIRMMKDIR = &H200
        FOF_FILESONLY = &H80
        FOF_NORECURSION = &H1000
    End Enum
    ''' <summary>
    ''' Argument block passed by reference to SHFileOperation. Field order and types follow the
    ''' shell's layout. The name strings must end in a double null.
    ''' </summary>
    Private Structure SHFILEOPSTRUCT
        Dim hwnd As IntPtr
        Dim wFunc As Integer
        Dim pFrom As String
        Dim pTo As String
        Dim fFlags As Short
        Dim fAnyOperationsAborted As Boolean
        Dim hNameMappings As IntPtr
        Dim lpszProgressTitle As String
    End Structure
    ''' <summary>
    ''' The ANSI alias makes the String fields marshal as ANSI text. Per the code's own note, a
    ''' return of zero means success.
    ''' </summary>
    Private Declare Function SHFileOperation Lib "shell32.dll" Alias "SHFileOperationA" (ByRef lpFileOp As SHFILEOPSTRUCT) As Integer


    ''' <summary>
    ''' The result depends only on FCopy, called with sSource, sTarget and SetLastModified. Any
    ''' exception gives False.
    ''' </summary>
    Public Function CopyFiles(ByVal sSource As String,
   ByVal sTarget As String,
   Optional ByVal NoConfirmation As Boolean = False,
   Optional ByVal ConfirmCreateFolders As Boolean = True,
   Optional ByVal MoveFiles As Boolean = False,
   Optional ByVal NoRecursion As Boolean = True,
   Optional ByVal SetLastModified As Boolean = False) As Boolean
        Dim debugging As Boolean = True
        Dim FileOperation As SHFILEOPSTRUCT
        Dim iRet As Integer
        Dim bRet As Boolean
        bRet = False
        Try
            If debugging Or True Then
                bRet = FCopy(sSource, sTarget, SetLastModified)
                If Not bRet Then Console.WriteLine()
            Else
                Dim iFlags As Short = FO_Func.FOF_ALLOWUNDO
                If NoConfirmation Then iFlags = iFlags Or FO_Func.FOF_NOCONFIRMATION
                If Not ConfirmCreateFolders Then iFlags = iFlags Or FO_Func.FOF_NOCONFIRMMKDIR
                If MoveFiles Then iFlags = iFlags Or FO_Func.FO_MOVE
                If NoRecursion Then iFlags = iFlags Or FO_Func.FOF_NORECURSION
                '----- fill file options struct 
                With FileOperation
                    .wFunc = FO_Func.FO_COPY
                    .fFlags = iFlags
                    .pFrom = sSource & vbNullChar & vbNullChar
                    .pTo = sTarget & vbNullChar & vbNullChar
                End With
                iRet = SHFileOperation(FileOperation)
                '-----  return value is zero if successful
                If iRet <> 0 Or CInt(FileOperation.fAnyOperationsAborted) = -1 Then
                    bRet = False
                Else
                    bRet = True
                End If
            End If
        Catch ex As Exception
            bRet = False
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Sets FOF_FILESONLY when the path has an extension and FOF_ALLOWUNDO when RecycleBin is set.
    ''' For example, "C:\a.txt" with the defaults gives &amp;H80 Or &amp;H40 = &amp;HC0.
    ''' </summary>
    Private Function Delete(ByVal sSource As String,
                           Optional ByVal RecycleBin As Boolean = True,
                           Optional ByVal NoConfirmation As Boolean = False) As Boolean
        Dim FileOperation As SHFILEOPSTRUCT
        Dim iRet As Integer
        Dim bRet As Boolean
        bRet = False
        Try
            Dim iFlags As Short = 0
            If Path.GetExtension(sSource) <> "" Then iFlags = iFlags Or FO_Func.FOF_FILESONLY
            If RecycleBin Then iFlags = iFlags Or FO_Func.FOF_ALLOWUNDO
            If NoConfirmation Then iFlags = iFlags Or FO_Func.FOF_NOCONFIRMATION
            '----- fill file options struct 
            With FileOperation
                .wFunc = FO_Func.FO_DELETE
                .fFlags = iFlags
                ' The shell reads pFrom as a list of null-separated names ended by an empty name,
                ' hence the two trailing nulls.
                .pFrom = sSource & vbNullChar & vbNullChar
            End With
            iRet = SHFileOperation(FileOperation)
            '-----  return value is zero if successful
            If iRet <> 0 Then
                bRet = False
            Else
                bRet = True
            End If
        Catch ex As Exception
            bRet = False
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Only paths with an extension reach Delete. A path such as "C:\data" returns False without
    ''' calling the shell, and exceptions also leave the result False.
    ''' </summary>
    Public Function DeleteFiles(ByVal sSource As String,
   Optional ByVal RecycleBin As Boolean = True,
   Optional ByVal NoConfirmation As Boolean = False) As Boolean
        Dim bRet As Boolean = False
        Try
            If Path.GetExtension(sSource) <> "" Then
                bRet = Delete(sSource, RecycleBin, NoConfirmation)
            End If
        Catch ex As Exception

        End Try
        Return bRet
    End Function
End Class
