Imports Ralletor.Windows.Forms

''' <summary>
''' Ralletor.Windows.Forms の使用例: 遅延アイコンのメニュー、InputBox、FormMover、ホットキー、
''' バージョンチェックとアップグレード。
''' </summary>
Public Class ExampleForm
    Inherits Form

    Private ReadOnly hotkeys As New HotkeyManager()
    Private ReadOnly lblStatus As New Label() With {.Dock = DockStyle.Bottom, .TextAlign = ContentAlignment.MiddleCenter}

    <STAThread()>
    Public Shared Sub Main(ByVal args As String())
        Application.Run(New ExampleForm(args))
    End Sub

    Public Sub New(ByVal args As String())
        Me.Text = "Ralletor.Windows.Forms の例"
        Me.ClientSize = New Size(360, 140)

        Dim fileMenu As New ToolStripMenuItem("ファイル(&F)")
        fileMenu.DropDownItems.Add(New ToolStripDelayImageMenuItem("このプログラム", Application.ExecutablePath))
        fileMenu.DropDownItems.Add("名前を入力(&N)...", Nothing, AddressOf InputName)
        Dim menu As New MenuStrip()
        menu.Items.Add(fileMenu)

        lblStatus.Text = "空いた所をドラッグで移動, Ctrl+Alt+F1 でホットキー"
        Me.Controls.Add(lblStatus)
        Me.Controls.Add(menu)

        If args.Length > 0 Then
            AddHandler VersionChecker.VersionChecked, AddressOf VersionChecked
            VersionChecker.LoadVersionAsync(New Uri(args(0)))
        End If
    End Sub

    Private Sub ExampleForm_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        Dim mover As New FormMover(Me)
    End Sub

    Private Sub InputName(ByVal sender As Object, ByVal e As EventArgs)
        Using box As New InputBox()
            If box.ShowDialog(Me, "名前") = DialogResult.OK Then
                lblStatus.Text = "こんにちは, " & box.InputValue
            End If
        End Using
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Dim hotkey As New HotKey(Me.Handle, Keys.F1, HotkeyModifiers.Control Or HotkeyModifiers.Alt, 1)
        hotkey.Execute = Sub(o) lblStatus.Text = "ホットキーが押されました"
        Console.WriteLine("ホットキーの登録: {0}", hotkeys.Register(hotkey))
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = HotkeyManager.WM_HOTKEY Then
            Dim hotkey As HotKey = hotkeys.GetHotkey(m.LParam)
            If hotkey IsNot Nothing Then hotkey.Execute.Invoke(hotkey)
        End If
        MyBase.WndProc(m)
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        hotkeys.Clear()
        MyBase.OnFormClosed(e)
    End Sub

    Private Sub VersionChecked(ByVal sender As Object, ByVal e As EventArgs)
        If VersionChecker.IsCheckError Then
            lblStatus.Text = "バージョンを確認できませんでした"
        ElseIf Not VersionChecker.IsLastVersion Then
            Upgrader.Upgreade(VersionChecker.GetVersionInfo(), Me.Icon, "Ralletor.Windows.Forms の例のアップグレード")
        Else
            lblStatus.Text = "最新のバージョンです"
        End If
    End Sub

End Class
