Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Namespace dnGREP
    ''' <summary>
    ''' Uses an OpenFileDialog to pick one file, several files or a folder. The CommonDialog base
    ''' only supplies the dialog interface.
    ''' </summary>
    Public Class FileFolderDialog
        Inherits CommonDialog

        Private dialog As OpenFileDialog

        ''' <summary>
        ''' Create a new instance of a dialog to let the user select a file
        ''' </summary>
        ''' <remarks>By cheating a bit, we can create a dialog that selects a file OR multiple files OR
        ''' a folder, depending on the setting of AllowMultiSelect</remarks>
        Public Sub New()
            dialog = New OpenFileDialog()
        End Sub

        ''' <summary>
        ''' Shows the file folder dialog
        ''' </summary>
        ''' <returns>If yes is clicked, returns DialogResult.OK else the value of the dialog result</returns>
        Public Shadows Function ShowDialog() As DialogResult
            Return ShowDialog(Nothing)
        End Function

        ''' <summary>
        ''' Shows the file folder dialog with a specified owner
        ''' </summary>
        ''' <param name="owner">Any object that implements IwIn32Window that represents the top-level window 
        ''' that will own the modal dialog box.</param>
        ''' <returns>If yes is clicked, returns DialogResult.OK else the value of the dialog result</returns>
        Public Shadows Function ShowDialog(ByVal owner As IWin32Window) As DialogResult
            ' Turning off name validation and the file-exists check lets the placeholder name
            ' below be accepted. OK can then be pressed inside a folder with no file chosen.
            dialog.ValidateNames = False
            dialog.CheckFileExists = False
            dialog.CheckPathExists = True
            dialog.Multiselect = True


            Try
                ' A FileName set earlier becomes the starting folder: the path itself if it is a
                ' directory, else its parent. A malformed path throws, is ignored, and leaves
                ' InitialDirectory unchanged.
                If dialog.FileName IsNot Nothing AndAlso dialog.FileName <> "" Then
                    If Directory.Exists(dialog.FileName) Then
                        dialog.InitialDirectory = dialog.FileName
                    Else
                        dialog.InitialDirectory = Path.GetDirectoryName(dialog.FileName)
                    End If
                End If
            Catch ex As Exception
            End Try

            ' The placeholder fills the name box; SelectedPath turns it back into the folder.
            dialog.FileName = "Folder Selection."

            If owner Is Nothing Then
                Return dialog.ShowDialog()
            Else
                Return dialog.ShowDialog(owner)
            End If
        End Function

        Public Property SelectedPath() As String
            Get
                Try
                    ' If the placeholder is returned, or the name is neither an existing file nor
                    ' a directory, this gives the containing folder. Otherwise it gives the file
                    ' or directory itself. On an exception it gives the raw FileName.
                    If dialog.FileName IsNot Nothing AndAlso (dialog.FileName.EndsWith("Folder Selection.") OrElse Not File.Exists(dialog.FileName)) AndAlso Not Directory.Exists(dialog.FileName) Then
                        Return Path.GetDirectoryName(dialog.FileName)
                    Else
                        Return dialog.FileName
                    End If
                Catch ex As Exception
                    Return dialog.FileName
                End Try
            End Get
            Set(ByVal value As String)
                ' Null or empty values are ignored, so the previous path stays in place.
                If value IsNot Nothing AndAlso value <> "" Then
                    dialog.FileName = value
                End If
            End Set
        End Property

        Public ReadOnly Property SelectedPaths() As String
            Get
                ' Fills only when more than one item is selected; a single selection returns
                ' Nothing and should be read from SelectedPath. Entries that are not existing
                ' files are dropped. Two files give "a.pdf;b.pdf;", with a trailing semicolon.
                If dialog.FileNames IsNot Nothing AndAlso dialog.FileNames.Length > 1 Then
                    Dim b As New StringBuilder()
                    For Each s As String In dialog.FileNames
                        Try
                            If File.Exists(s) Then
                                b.Append(s & ";")
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                    Return b.ToString()
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Resets the class to its default values
        ''' </summary>
        Public Overrides Sub Reset()
            dialog.Reset()
        End Sub

        ''' <summary>
        ''' Runs a common dialog in the specified owner
        ''' </summary>
        ''' <param name="hwndOwner">A handle to the window that owns the dialog to be created.</param>
        ''' <returns>If yes is clicked, returns DialogResult.OK else the value of the dialog result</returns>
        Protected Overrides Function RunDialog(ByVal hwndOwner As IntPtr) As Boolean
            ' The shadowed ShowDialog shows the inner dialog itself. A call through a CommonDialog
            ' reference lands here and reports OK without showing anything.
            Return True
        End Function

    End Class
End Namespace
