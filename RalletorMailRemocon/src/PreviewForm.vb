''' <summary>
''' Opens the preview window maximized every time the form loads.
''' </summary>
Public Class PreviewForm

    Private Sub PreviewForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.WindowState = FormWindowState.Maximized
    End Sub
End Class
