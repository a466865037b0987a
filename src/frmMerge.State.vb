' Holds the form's state fields, a settable status-text property, a constructor that builds the
' designer controls, and a Dispose override that releases the designer component container.
Partial Public Class frmMerge
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Public NewStartup As Boolean = False
    Private AdvertIndex As Integer = -1
    Public CanSave As Boolean = False
    Public IncludeCouponCode As Boolean = True
    Private NoEvents As Boolean = False

    Private nBundlePages As Integer = 0
    Private nTotalPages As Integer = 0
    Private formloaded As Boolean = False

    Private _DefaultStatusText As String = ""
    Public Property DefaultStatusText() As String
        Get
            Return _DefaultStatusText
        End Get
        Set(ByVal Value As String)
            _DefaultStatusText = Value
        End Set
    End Property

    Public nSlider As Integer = -1
    Dim IdleTimerValue As Integer = 5000

    Dim losSlider As New List(Of String())

    Public myControlsClass As New ControlsLocation()

    Dim bCancel As Boolean = False

    ''' <summary>
    ''' InitializeComponent has to run first so the designer controls exist before any other code
    ''' uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only when disposing is True, and only if the container was
            ' ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
