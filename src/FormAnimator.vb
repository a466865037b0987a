' Animates a Windows Forms window with the user32 AnimateWindow call when it loads, changes
' visibility or closes. The constructor hooks the form's Load, VisibleChanged and Closing events.
' Each handler combines the chosen method, the direction and a show or hide flag. MDI children
' skip Blend on load and close, and skip the visibility animation entirely.
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Public NotInheritable Class FormAnimator
    Private Const AW_HIDE As Integer = &H10000
    Private Const AW_ACTIVATE As Integer = &H20000

    Private Const DEFAULT_DURATION As Integer = 250

    <DllImport("user32")>
    Private Shared Function AnimateWindow(ByVal hWnd As IntPtr, ByVal dwTime As Integer, ByVal dwFlags As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Set once by the constructor; the event handlers read method, direction and duration from the
    ''' fields at the moment each event fires.
    ''' </summary>
    Private _form As Form
    Private _method As AnimationMethod
    Private _direction As AnimationDirection
    Private _duration As Integer

    Public Property Method() As AnimationMethod
        Get
            Return _method
        End Get
        Set(ByVal value As AnimationMethod)
            _method = value
        End Set
    End Property

    Public Property Direction() As AnimationDirection
        Get
            Return _direction
        End Get
        Set(ByVal value As AnimationDirection)
            _direction = value
        End Set
    End Property

    Public Property Duration() As Integer
        Get
            Return _duration
        End Get
        Set(ByVal value As Integer)
            _duration = value
        End Set
    End Property

    Public ReadOnly Property Form() As Form
        Get
            Return _form
        End Get
    End Property

    ''' <summary>
    ''' Values are AnimateWindow flag bits. Roll is 0, adding no extra bit.
    ''' </summary>
    Public Enum AnimationMethod
        Roll = 0
        Centre = &H10
        Slide = &H40000
        Blend = &H80000
    End Enum

    ''' <summary>
    ''' Directions may be combined; Right Or Down gives 5 for a diagonal movement.
    ''' </summary>
    <Flags()> _
    Public Enum AnimationDirection
        Right = 1
        Left = 2
        Down = 4
        Up = 8
    End Enum

    ''' <summary>
    ''' Method and direction stay 0 (Roll, no direction) unless another constructor sets them.
    ''' Duration defaults to 250 ms.
    ''' </summary>
    Public Sub New(ByVal form As Form)
        _form = form
        AddHandler _form.Load, AddressOf Form_Load
        AddHandler _form.VisibleChanged, AddressOf Form_VisibleChanged
        AddHandler _form.Closing, AddressOf Form_Closing
        _duration = DEFAULT_DURATION
    End Sub

    Public Sub New(ByVal form As Form, _
        ByVal method As AnimationMethod, _
        ByVal duration As Integer)
        ' Chaining through New(form) attaches the event handlers exactly once.
        Me.New(form)
        _method = method
        _duration = duration
    End Sub

    Public Sub New(ByVal form As Form, _
        ByVal method As AnimationMethod, _
        ByVal direction As AnimationDirection, _
        ByVal duration As Integer)

        Me.New(form, method, duration)
        _direction = direction
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs)
        If _form.MdiParent IsNot Nothing AndAlso _method = AnimationMethod.Blend Then
            Return
        End If
        ' Slide, Left and 250 ms give flags &H20000 Or &H40000 Or 2 = &H60002.
        AnimateWindow(_form.Handle, _duration, AW_ACTIVATE Or _method Or _direction)
    End Sub

    Private Sub Form_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs)
        If _form.MdiParent IsNot Nothing Then Return
        Dim flags As Integer = _method Or _direction

        ' Showing adds AW_ACTIVATE and hiding adds AW_HIDE to the same method and direction bits.
        If _form.Visible Then
            flags = flags Or AW_ACTIVATE
        Else
            flags = flags Or AW_HIDE
        End If
        AnimateWindow(_form.Handle, _duration, flags)
    End Sub

    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' If an earlier handler cancelled the close, the form stays open, so it must not be
        ' hidden.
        If e.Cancel Then
            Return
        End If

        If _form.MdiParent IsNot Nothing AndAlso _method = AnimationMethod.Blend Then
            Return
        End If

        AnimateWindow(_form.Handle, _duration, AW_HIDE Or _method Or _direction)
    End Sub
End Class
