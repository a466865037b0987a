Imports System.Net
Imports System.Reflection
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the program's modal dialogs as a user would, from a timer on the test's UI thread. Each
''' time a dialog comes on top (again), the next answer is given to it: a message box by the text
''' of a button, a file dialog by typing the paths and pressing Open, any other dialog by a step of
''' the test. A dialog that comes on top with no answer left, or stays on top for three seconds
''' after its answer, is closed and noted as unanswered.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Private ReadOnly timer As New Timer With {.Interval = 100}
    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private lastTop As Form
    Private ticksOnTop As Integer
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Unanswered As New List(Of String)

    Public Sub New()
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
    End Sub

    ''' <summary>
    ''' Message boxes: the button to press ("Yes", "No", "OK"). File dialogs: "file:" and the paths.
    ''' </summary>
    Public Sub Answer(ParamArray replies As String())
        For Each reply As String In replies
            Dim r As String = reply
            answers.Enqueue(Sub(dialog)
                                If r.StartsWith("file:") Then
                                    Dim names As String = String.Join(" ", r.Substring(5).Split("|"c).Select(Function(p) """" & p & """"))
                                    dialog.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = names
                                    r = "Open"
                                End If
                                Press(dialog, r)
                            End Sub)
        Next
    End Sub

    ''' <summary>
    ''' A step of the test for the next dialog; an empty step waits for a dialog that closes itself.
    ''' </summary>
    Public Sub Answer(action As Action(Of Form))
        answers.Enqueue(action)
    End Sub

    ''' <summary>
    ''' Clicks the button with this text once the timer has returned, so that a dialog the click
    ''' opens can be answered in turn.
    ''' </summary>
    Public Shared Sub Press(dialog As Control, buttonText As String)
        Dim button As Button = AllControls(dialog).OfType(Of Button).First(Function(b) b.Visible AndAlso b.Text.Replace("&", "").Trim = buttonText)
        dialog.BeginInvoke(New MethodInvoker(AddressOf button.PerformClick))
    End Sub

    Public Shared Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Private Sub Tick(sender As Object, e As EventArgs)
        Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If top IsNot Nothing AndAlso top Is lastTop Then
            ticksOnTop += 1
            If ticksOnTop > 30 Then
                Unanswered.Add(top.Text)
                top.Close()
            End If
            Exit Sub
        End If
        lastTop = top
        ticksOnTop = 0
        If top Is Nothing Then Exit Sub
        RemoveHandler top.VisibleChanged, AddressOf Hidden
        AddHandler top.VisibleChanged, AddressOf Hidden
        Dim field As FieldInfo = top.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim text As String = If(field Is Nothing, top.Text, CStr(field.GetValue(top)))
        Messages.Add(text)
        If answers.Count > 0 Then
            answers.Dequeue()(top)
        Else
            Unanswered.Add(text)
            top.Close()
        End If
    End Sub

    ''' <summary>
    ''' A dialog shown again (such as the file dialog, which keeps its window) is answered again.
    ''' </summary>
    Private Sub Hidden(sender As Object, e As EventArgs)
        If sender Is lastTop AndAlso Not lastTop.Visible Then lastTop = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        timer.Dispose()
    End Sub
End Class

''' <summary>
''' A plain static file server on 127.0.0.1 for a copy of the online folder.
''' </summary>
Public Class OnlineFolder
    Implements IDisposable

    Private ReadOnly listener As New HttpListener()
    Public ReadOnly Folder As String
    Public ReadOnly Url As String

    Public Sub New()
        Folder = TestFolder("online")
        My.Computer.FileSystem.CopyDirectory(RepoPath("stubs", "online"), Folder)
        Dim port As Integer = New Random().Next(20000, 40000)
        Url = "http://127.0.0.1:" & port & "/"
        listener.Prefixes.Add(Url)
        listener.Start()
        listener.BeginGetContext(AddressOf Serve, Nothing)
        MyPDFBookmarksOnlineURL = Url
        MyAdvertisersFolderURL = Url & "Advertisers/"
    End Sub

    Private Sub Serve(result As IAsyncResult)
        Try
            Dim context As HttpListenerContext = listener.EndGetContext(result)
            listener.BeginGetContext(AddressOf Serve, Nothing)
            Dim file As String = Path.Combine(Folder, Uri.UnescapeDataString(context.Request.Url.AbsolutePath.TrimStart("/"c)))
            If System.IO.File.Exists(file) Then
                Dim data As Byte() = System.IO.File.ReadAllBytes(file)
                context.Response.ContentLength64 = data.Length
                context.Response.OutputStream.Write(data, 0, data.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Close()
    End Sub
End Class

Public Module TestKit
    ''' <summary>
    ''' A new start: no settings, profiles or sponsors; Lite; an online folder nobody serves.
    ''' </summary>
    Public Sub Fresh()
        Assert.False(String.IsNullOrEmpty(Environ("AppData")), "The tests run with AppData set, as the README's test command does.")
        If Directory.Exists(MyAppDataFolder) Then Directory.Delete(MyAppDataFolder, True)
        IsLicensed = False
        MyLicenseKey = ""
        ResetApplication = False
        MyPDFBookmarksOnlineURL = "http://127.0.0.1:9/"
        MyAdvertisersFolderURL = MyPDFBookmarksOnlineURL & "Advertisers/"
    End Sub

    Public Function RepoPath(ParamArray parts As String()) As String
        Dim root As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(New Uri(GetType(TestKit).Assembly.CodeBase).LocalPath), "..", "..", "..", ".."))
        Return Path.Combine({root}.Concat(parts).ToArray())
    End Function

    ''' <summary>
    ''' A new empty folder for this test.
    ''' </summary>
    Public Function TestFolder(name As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "mylistview-tests", name & "-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' A PDF of blank pages whose widths tell them apart: page i of the file is width + i points
    ''' wide.
    ''' </summary>
    Public Function MakePdf(filePath As String, pages As Integer, width As Integer, Optional rotate As Integer = 0) As String
        Using doc As New PdfDocument()
            For i As Integer = 1 To pages
                Dim page As PdfPage = doc.AddPage()
                page.Width = PdfSharp.Drawing.XUnit.FromPoint(width + i)
                page.Height = PdfSharp.Drawing.XUnit.FromPoint(800)
                page.Rotate = rotate
            Next
            doc.Save(filePath)
        End Using
        Return filePath
    End Function

    Public Function ReadPdf(filePath As String) As PdfDocument
        Return PdfReader.Open(filePath, PdfDocumentOpenMode.Import)
    End Function

    ''' <summary>
    ''' The main window as Sub Main opens it, shown and loaded.
    ''' </summary>
    Public Function OpenMain() As frmMerge
        Dim f As New frmMerge
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' The main window behind the licence check: once the window has read the stored key at Load,
    ''' the test's own code sets IsLicensed, as a valid key would, and the window applies it.
    ''' </summary>
    Public Function OpenPro() As frmMerge
        Dim f As New frmMerge
        AddHandler f.Load, Sub()
                               IsLicensed = True
                               f.LoadApplicationDefaults()
                           End Sub
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Runs a private member of the program, as its own event does.
    ''' </summary>
    Public Function Run(target As Object, member As String, ParamArray args As Object()) As Object
        Dim method As MethodInfo = target.GetType().GetMethod(member, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static)
        Return method.Invoke(target, args)
    End Function

    Public Function Field(target As Object, name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(target)
    End Function

    Public Function Rows(f As frmMerge) As List(Of String())
        Return f.ActiveListView.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray()).ToList()
    End Function
End Module
