''' <summary>
''' Tells how long the user has left this program alone: a message filter notes the time of every
''' mouse and keyboard message that reaches it.
''' </summary>
Public Class cIdleTimeStool
    Implements IMessageFilter

    Private lastInput As Date = Date.Now

    Public Sub New()
        Application.AddMessageFilter(Me)
    End Sub

    Public Function GetInactiveTime() As TimeSpan?
        Return Date.Now - lastInput
    End Function

    Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        Const WM_KEYFIRST As Integer = &H100, WM_KEYLAST As Integer = &H109
        Const WM_MOUSEFIRST As Integer = &H200, WM_MOUSELAST As Integer = &H20E
        If (m.Msg >= WM_KEYFIRST AndAlso m.Msg <= WM_KEYLAST) OrElse (m.Msg >= WM_MOUSEFIRST AndAlso m.Msg <= WM_MOUSELAST) Then
            lastInput = Date.Now
        End If
        Return False
    End Function
End Class
