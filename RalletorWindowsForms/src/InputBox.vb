' Shows a modal dialog for a single text value. The ShowDialog overloads all lead to one that sets
' the caption and chooses whether to use an owner. OK only sets DialogResult.OK after
' ValidateChildren passes. Validation uses the caller's InputValidate action, or, when none is
' set, rejects blank or whitespace-only input.
Imports System.ComponentModel

Public Class InputBox

    Public Property InputValue As String
        Get
            Return Me.txtInput.Text
        End Get
        Set(ByVal value As String)
            Me.txtInput.Text = value
        End Set
    End Property

    Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult
        Return Me.ShowDialog(Nothing, Nothing)
    End Function

    Public Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult
        Return Me.ShowDialog(owner, Nothing)
    End Function

    Public Overloads Function ShowDialog(ByVal title As String) As System.Windows.Forms.DialogResult
        Return Me.ShowDialog(Nothing, title)
    End Function

    Public Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, ByVal title As String) As System.Windows.Forms.DialogResult

        ' VB string equality treats Nothing as equal to String.Empty, so the overloads without a
        ' title get the default caption.
        If title = String.Empty Then
            Me.Text = "入力してください"
        Else
            Me.Text = title
        End If

        If owner Is Nothing Then
            Return MyBase.ShowDialog()
        End If

        Return MyBase.ShowDialog(owner)

    End Function

    Private Sub InputBox_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        ' The small client size is applied first so its outer window size becomes the minimum
        ' size. The client area is then widened to its starting width.
        Me.ClientSize = New Size(218, 137)
        Me.MinimumSize = Me.Size
        Me.ClientSize = New Size(284, 137)

    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        If Me.ValidateChildren() = False Then
            Return
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    ''' <summary>
    ''' The action can set e.Cancel to keep focus in the text box and block OK.
    ''' </summary>
    Public Property InputValidate As Action(Of CancelEventArgs)

    Private Sub txtInput_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtInput.Validating

        If Me._InputValidate Is Nothing Then

            If Me.txtInput.Text.Trim() = String.Empty Then
                e.Cancel = True
            End If

            Return
        End If

        Me._InputValidate(e)

    End Sub

End Class
