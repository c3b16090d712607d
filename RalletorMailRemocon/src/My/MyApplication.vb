Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Ralletor.MailRemocon.MainForm
        End Sub

    End Class

End Namespace
