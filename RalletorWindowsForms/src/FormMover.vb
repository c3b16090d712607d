''' <summary>
''' Lets the user drag a form: each MouseMove shifts the form by how far the screen cursor moved
''' since the last event. The first left-button release unhooks the handlers and drops the form, so
''' one mover serves a single drag and is then spent.
''' </summary>
Public Class FormMover

    WithEvents target As Form
    ''' <summary>
    ''' Captured at construction, so the first move is measured from where the cursor was when the
    ''' mover was created.
    ''' </summary>
    Private lastMousePosition As Point = Control.MousePosition
    Private capture As Boolean = True

    Public Sub New(ByVal target As Form)
        Me.target = target
        AddHandler Me.target.MouseMove, AddressOf target_MouseMove
        AddHandler Me.target.MouseUp, AddressOf target_MouseUp
    End Sub

    Private Sub target_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles target.MouseMove

        If capture = False Then
            Return
        End If

        Dim mousePos As Point = Control.MousePosition

        ' Screen coordinates are used because coordinates relative to the form would change as the
        ' form itself moves.
        target.Location = New Point(target.Left + (mousePos.X - lastMousePosition.X),
                              target.Top + (mousePos.Y - lastMousePosition.Y))

        lastMousePosition = mousePos

    End Sub

    Private Sub target_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles target.MouseUp

        If e.Button <> MouseButtons.Left Then
            Return
        End If

        If capture = True Then
            RemoveHandler target.MouseMove, AddressOf target_MouseMove
            RemoveHandler target.MouseUp, AddressOf target_MouseUp
            target = Nothing
        End If

        capture = False

    End Sub

End Class
