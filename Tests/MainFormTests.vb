Imports System.Security
Imports System.Text.RegularExpressions
Imports Ralletor.MailRemocon
Imports Ralletor.MailRemocon.Plugin

Public Class MainFormTests

    <Fact>
    Public Sub WindowListsBothCommandsAndRunsTheExitOptionPlugin()
        Using form As New MainForm()
            form.Show()
            Dim list As ListBox = Find(Of ListBox)(form, "lstCommand")
            Assert.Equal({"スクリーンショット", "終了オプション"}, list.Items.Cast(Of ICommand)().Select(Function(c) c.Name))

            list.SelectedIndex = 1
            Assert.Equal("コンピュータの終了に関する操作を実行します。", Find(Of Label)(form, "lblDescription").Text)
            Find(Of ComboBox)(form, "cmbExitOption").Text = "再起動"
            TakeReports()
            Find(Of Button)(form, "btnExecute").PerformClick()
            Assert.StartsWith("ExitWindowsEx reboot", TakeReports())
            Assert.Equal("コマンドの実行が完了しました。", Find(Of Label)(form, "lblResult").Text)

            list.SelectedIndex = 0
            list.SelectedIndex = 1
            Assert.Equal("再起動", Find(Of ComboBox)(form, "cmbExitOption").Text)
        End Using
    End Sub

    Private Shared Function MailParameter(ByVal port As Integer) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {ParameterKey.Size, "320×240"}, {ParameterKey.Extension, "png"},
            {ParameterKey.From, "asker@localhost"}, {ParameterKey.To, "remocon@localhost"},
            {ParameterKey.Subject, "スクリーンショット"}, {ParameterKey.SendServer, "localhost"},
            {ParameterKey.SendPort, port.ToString()}, {ParameterKey.SendSsl, "False"},
            {ParameterKey.SendCredentials, "True"}, {ParameterKey.Username, "remocon"}}
    End Function

    <Fact>
    Public Sub ScreenshotIsMailedBackWithTheImage()
        Using smtp As New SmtpListener(), password As New SecureString()
            For Each c As Char In "secret"
                password.AppendChar(c)
            Next
            Assert.Null(New Screenshot().TryExecute(New CommandParameter(MailParameter(smtp.Port), password)))

            Dim mail As String = smtp.Received
            Assert.Contains("AUTH LOGIN" & Environment.NewLine & "remocon" & Environment.NewLine & "secret" & Environment.NewLine, mail)
            Assert.Contains("MAIL FROM:<remocon@localhost>", mail)
            Assert.Contains("RCPT TO:<asker@localhost>", mail)
            Dim attachment As Match = Regex.Match(mail, "filename=screenshot\.png\r?\n\r?\n([A-Za-z0-9+/=\r\n]+)")
            Using image As Image = Image.FromStream(New IO.MemoryStream(Convert.FromBase64String(attachment.Groups(1).Value)))
                Assert.Equal(New Size(320, 240), image.Size)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ScreenshotFailuresComeBackAsText()
        Dim command As New Screenshot()
        Dim closedPort As Integer
        Using smtp As New SmtpListener()
            closedPort = smtp.Port
        End Using
        Dim param As Dictionary(Of String, String) = MailParameter(closedPort)
        param(ParameterKey.SendCredentials) = "False"
        Assert.False(String.IsNullOrEmpty(command.TryExecute(New CommandParameter(param))))

        param.Remove(ParameterKey.Size)
        Assert.Equal("画像サイズと拡張子が選択されていません。", command.TryExecute(New CommandParameter(param)))
    End Sub

End Class
