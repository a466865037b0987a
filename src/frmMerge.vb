' Declares this form's fields: a Win32 foreground-window import, a browser, an alerts checkbox,
' and state for alerts, advertisers, profile, drag index and idle time.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMerge
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the handle of the window currently in the foreground, or zero when there is none.
    ''' </summary>
    Private Declare Function GetForegroundWindow Lib "user32" () As IntPtr
    Private components As System.ComponentModel.IContainer
    Friend WithEvents wbInfo As WebBrowser
    Friend WithEvents chkShowAlerts As CheckBox
    Dim cAlert As Alert
    Dim losAdvertisers As List(Of Advertiser)
    Dim cProfile As Profile
    Private dragIndex As Integer
    Public ActiveProfile As String
    Dim _inactiveTimeRetriever As cIdleTimeStool
    Private placementControl As Label
End Class
