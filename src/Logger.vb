' Writes timestamped text lines to one log file per product under MyAppDataFolder\Logs. Each
' public method builds a line and hands it to the private Info, which writes under a shared lock.
' LogInfo(Exception) builds a line from the exception's recorded location and message. The other
' LogInfo builds one from the calling method's name plus a padded label and value. LogPaginate
' builds the same line as LogInfo but without the method name. Write failures are printed to the
' console and not raised to the caller.
Imports System.Windows.Forms
Public Class Logger
    Private Shared objLock As New Object
    Private Shared Sub Info(info As Object)

        ' For a product named App this gives MyAppDataFolder\Logs\App.log, so every caller appends
        ' to the same file.
        Dim path As String = String.Format(MyAppDataFolder & "\Logs\{0}.log", My.Application.Info.ProductName)
        Dim dir As New System.IO.DirectoryInfo(MyAppDataFolder)

        ' Serializes creating and appending from several threads so their lines do not interleave.
        SyncLock objLock
            If IO.File.Exists(path) Then
                Try
                    Dim oFileStream As New IO.FileStream(path, IO.FileMode.Append, IO.FileAccess.Write)
                    Dim oStreamWriter As New IO.StreamWriter(oFileStream)
                    ' Null or empty input writes a bare blank line with no timestamp, which is how
                    ' a blank separator line is logged.
                    If String.IsNullOrEmpty(info) Then
                        oStreamWriter.WriteLine("")
                    Else
                        ' Each line is the current date and time, one space, then the text.
                        oStreamWriter.WriteLine(Date.Now & " " & info.ToString())
                    End If
                    oStreamWriter.Close()
                    oFileStream.Close()

                Catch ex1 As IO.DirectoryNotFoundException
                    Console.WriteLine(ex1.Message)
                Catch ex2 As IO.FileNotFoundException
                    Console.WriteLine(ex2.Message)
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try

            Else
                Try
                    CreateFolder(IO.Path.GetDirectoryName(path))
                    Dim strm As IO.FileStream = IO.File.Create(path)
                    Dim oStreamWriter As New IO.StreamWriter(strm)

                    If String.IsNullOrEmpty(info) Then
                        oStreamWriter.WriteLine("")
                    Else
                        oStreamWriter.WriteLine(Date.Now & " " & info.ToString())
                    End If

                    oStreamWriter.Close()
                    strm.Close()

                Catch ex2 As IO.FileNotFoundException
                    Console.WriteLine(ex2.Message)
                Catch ex1 As IO.DirectoryNotFoundException
                    Console.WriteLine(ex1.Message)
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try
            End If
        End SyncLock
    End Sub
    Public Shared Sub LogInfo(ex As Exception)
        Try
            Dim st As New Diagnostics.StackTrace(ex, True)
            Dim sf As Diagnostics.StackFrame
            ' Takes the last frame in the exception's trace; if the trace has no frames this fails
            ' and the catch below logs only the message.
            sf = st.GetFrame(st.FrameCount - 1)
            Dim fileName As String = sf.GetFileName
            ' The file name and line number come from debug symbols; without them they come back
            ' empty and zero.
            Dim lineNumber As Int32 = sf.GetFileLineNumber

            Logger.Info(vbCrLf & "Error In: " & fileName & vbCrLf & "Line Number:" & lineNumber.ToString & vbCrLf & "Error Message: " & ex.Message)
        Catch exc As Exception
            Logger.Info(ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' NoInlining keeps this method as its own stack frame, so frame 1 below is the method that
    ''' called LogInfo.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Shared Sub LogInfo(Optional Label As String = Nothing, Optional data As Object = Nothing)
        Try
            Dim method As New Diagnostics.StackFrame(1, False)
            ' Padding the caller name to 40 characters keeps the label column aligned across
            ' lines.
            Dim mthd As String = method.GetMethod.Name.PadRight(40)
            ' With no arguments only the caller name is logged.
            If Label Is Nothing And data Is Nothing Then
                Info(mthd + "")
            ElseIf String.IsNullOrEmpty(Label) And data Is Nothing Then
                Info("")
            ElseIf Not String.IsNullOrEmpty(Label) And data Is Nothing Then
                Label = Label.PadRight(30)
                Info(mthd + " " + Label)
            ElseIf Not String.IsNullOrEmpty(Label) And Not data Is Nothing Then
                Label = Label.PadRight(30)
                ' For LogInfo("Count", 5) called from Load, this gives "Load" padded to 40, a
                ' space, "Count" padded to 30, a space, then "5".
                Info(mthd + " " + Label + " " + data.ToString)
            ElseIf String.IsNullOrEmpty(Label) And Not data Is Nothing Then
                ' An empty label with data is shown as "None", so the data still gets a label
                ' column.
                Label = "None"
                Info(mthd + " " + Label + " " + data.ToString)
            Else
                Label = Label.PadRight(30)
                Info(mthd + " " + Label)
            End If
        Catch ex As Exception
            ' Any failure while building the line is logged in place of the line itself.
            Info(ex.Message)
        End Try


    End Sub

    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Shared Sub LogPaginate(Optional Label As String = Nothing, Optional data As Object = Nothing)
        Try
            Dim method As New Diagnostics.StackFrame(1, False)
            ' With the name column empty, lines built here start with a single space where LogInfo
            ' puts the caller name.
            Dim mthd As String = ""
            If Label Is Nothing And data Is Nothing Then
                Info(mthd + "")
            ElseIf String.IsNullOrEmpty(Label) And data Is Nothing Then
                Info("")
            ElseIf Not String.IsNullOrEmpty(Label) And data Is Nothing Then
                Label = Label.PadRight(30)
                Info(mthd + " " + Label)
            ElseIf Not String.IsNullOrEmpty(Label) And Not data Is Nothing Then
                Label = Label.PadRight(30)
                Info(mthd + " " + Label + " " + data.ToString)
            ElseIf String.IsNullOrEmpty(Label) And Not data Is Nothing Then
                Label = "None"
                Info(mthd + " " + Label + " " + data.ToString)
            Else
                Label = Label.PadRight(30)
                Info(mthd + " " + Label)
            End If
        Catch ex As Exception
            Info(ex.Message)
        End Try


    End Sub
End Class
