Imports System.IO
Imports System.Reflection
Imports System.Security
Imports Ralletor.MailRemocon.Plugin

''' <summary>
''' コマンドの一覧と実行画面
''' </summary>
Public Class MainForm

    ''' <summary>
    ''' Each command's parameters, kept while the program runs so a choice is restored when the
    ''' command is selected again.
    ''' </summary>
    Private parameters As New Dictionary(Of ICommand, Dictionary(Of String, String))
    Private parameterControl As CommandParameterControl

    ''' <summary>
    ''' The ICommand classes of this program and of the DLLs in the Plugins folder beside it.
    ''' </summary>
    Private Shared Function LoadCommands() As List(Of ICommand)
        Dim assemblies As New List(Of Assembly) From {GetType(MainForm).Assembly}
        Dim pluginPath As String = Path.Combine(Path.GetDirectoryName(GetType(MainForm).Assembly.Location), "Plugins")
        If Directory.Exists(pluginPath) Then
            For Each file As String In Directory.GetFiles(pluginPath, "*.dll")
                assemblies.Add(Assembly.LoadFrom(file))
            Next
        End If

        Dim commands As New List(Of ICommand)
        For Each asm As Assembly In assemblies
            For Each t As Type In asm.GetTypes()
                If t.IsClass AndAlso Not t.IsAbstract AndAlso GetType(ICommand).IsAssignableFrom(t) Then
                    commands.Add(CType(Activator.CreateInstance(t), ICommand))
                End If
            Next
        Next
        Return commands
    End Function

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        For Each command As ICommand In LoadCommands()
            parameters.Add(command, New Dictionary(Of String, String))
            lstCommand.Items.Add(command)
        Next
        lstCommand.DisplayMember = "Name"
        If lstCommand.Items.Count > 0 Then
            lstCommand.SelectedIndex = 0
        End If
    End Sub

    Private Sub lstCommand_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstCommand.SelectedIndexChanged
        If parameterControl IsNot Nothing Then
            parameterControl.UpdateParameter()
            parameterControl.Dispose()
            parameterControl = Nothing
        End If

        Dim command As ICommand = CType(lstCommand.SelectedItem, ICommand)
        lblDescription.Text = command.Description
        lblResult.Text = String.Empty

        If command.UseParameterControl Then
            parameterControl = command.CreateParameterControl()
            parameterControl.Parameter = parameters(command)
            parameterControl.Dock = DockStyle.Fill
            pnlParameter.Controls.Add(parameterControl)
        End If
    End Sub

    Private Sub btnExecute_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExecute.Click
        Dim command As ICommand = CType(lstCommand.SelectedItem, ICommand)
        If parameterControl IsNot Nothing Then
            parameterControl.UpdateParameter()
        End If

        Dim param As Dictionary(Of String, String) = parameters(command)
        param(ParameterKeyBase.From) = My.Settings.MailAddress
        param(ParameterKeyBase.To) = My.Settings.MailAddress
        param(ParameterKeyBase.Subject) = command.Name
        param(ParameterKeyBase.SendServer) = My.Settings.SendServer
        param(ParameterKeyBase.SendPort) = My.Settings.SendPort.ToString()
        param(ParameterKeyBase.SendSsl) = My.Settings.SendSsl.ToString()
        param(ParameterKeyBase.SendCredentials) = My.Settings.SendCredentials.ToString()
        param(ParameterKeyBase.Username) = My.Settings.Username

        Using password As New SecureString()
            For Each c As Char In My.Settings.Password
                password.AppendChar(c)
            Next

            Dim commandParam As New CommandParameter(param, password)
            If command.CanExecute(commandParam) = False Then
                lblResult.Text = "このコマンドは実行できません。"
                Return
            End If
            lblResult.Text = If(command.TryExecute(commandParam), "コマンドの実行が完了しました。")
        End Using
    End Sub

End Class
