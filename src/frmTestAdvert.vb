''' <summary>
''' Loads a fixed local HTML file into the wbTest control when the form opens.
''' </summary>
Public Class frmTestAdvert
    Private Sub frmTestAdvert_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        wbTest.Navigate("C:\Users\SampleUser\Desktop\test.html")
    End Sub
End Class
