Imports Ralletor.MailRemocon.Plugin

Public Class ExitOptionTests

    <Theory>
    <InlineData("シャットダウン", "ExitWindowsEx shutdown flags=0x5 force=1")>
    <InlineData("再起動", "ExitWindowsEx reboot flags=0x6 force=1")>
    <InlineData("ログオフ", "ExitWindowsEx logoff flags=0x4 force=1")>
    <InlineData("スリープ", "SetSystemPowerState suspend force=0")>
    <InlineData("スタンバイ", "SetSystemPowerState suspend force=0")>
    <InlineData("休止状態", "SetSystemPowerState hibernate force=0")>
    <InlineData("ロック", "LockWorkStation")>
    Public Sub EachChoiceReachesWindows(ByVal choice As String, ByVal request As String)
        TakeReports()
        Dim param As New CommandParameter(New Dictionary(Of String, String) From {{"ExitType", choice}})

        Assert.Null(LoadExitOption().TryExecute(param))
        Assert.StartsWith(request, TakeReports())
    End Sub

    <Fact>
    Public Sub NoChoiceIsRefused()
        TakeReports()
        Dim param As New CommandParameter(New Dictionary(Of String, String))
        Dim blank As New CommandParameter(New Dictionary(Of String, String) From {{"ExitType", String.Empty}})

        Assert.Equal("終了方法が選択されていません。", LoadExitOption().TryExecute(param))
        Assert.Equal("終了方法が選択されていません。", LoadExitOption().TryExecute(blank))
        Assert.Equal(String.Empty, TakeReports())
    End Sub

    <Fact>
    Public Sub ControlListsSixChoicesWithIconsAndRestoresTheStoredOne()
        Dim command As ICommand = LoadExitOption()
        Dim control As CommandParameterControl = command.CreateParameterControl()
        Using form As Form = Show(control)
            Dim combo As ComboBox = Find(Of ComboBox)(control, "cmbExitOption")
            Assert.Equal(6, combo.Items.Count)
            Assert.Equal(0, combo.SelectedIndex)
            Dim icons As Bitmap() = CType(control.GetType().GetField("ExitTypeIcons", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(control), Bitmap())
            Assert.All(icons, Sub(icon) Assert.Equal(New Size(24, 24), icon.Size))

            combo.SelectedIndex = 4
            control.UpdateParameter()
            Assert.Equal("ログオフ", control.Parameter("ExitType"))

            combo.SelectedIndex = -1
            Assert.False(form.ValidateChildren())
        End Using

        Dim restored As CommandParameterControl = command.CreateParameterControl()
        restored.Parameter = New Dictionary(Of String, String) From {{"ExitType", "休止状態"}}
        Using form As Form = Show(restored)
            Assert.Equal(3, Find(Of ComboBox)(restored, "cmbExitOption").SelectedIndex)
        End Using
    End Sub

End Class
