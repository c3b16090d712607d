Imports System.IO
Imports Ralletor.Windows.Forms

Public Class WindowsFormsTests

    <Fact>
    Public Sub ByteUnitScalesBy1024()
        Assert.Equal("1.5 MB", ByteUnit.FormatByte(1572864))
        Assert.Equal(1.5D, ByteUnit.GetByteUnitValue(1572864))
        Assert.Equal("1,000 B", ByteUnit.FormatByte(1000))
    End Sub

    <Fact>
    Public Sub InputBoxRefusesBlankUnlessInputValidateDecides()
        Dim caption As String = Nothing
        Dim afterBlank As DialogResult
        Using box As New InputBox()
            OnceShown(Of InputBox)(
                Sub(f)
                    caption = f.Text
                    Find(Of Button)(f, "btnOK").PerformClick()
                    afterBlank = f.DialogResult
                    f.InputValue = "abc"
                    Find(Of Button)(f, "btnOK").PerformClick()
                End Sub)
            Assert.Equal(DialogResult.OK, box.ShowDialog())
            Assert.Equal("入力してください", caption)
            Assert.Equal(DialogResult.None, afterBlank)
            Assert.Equal("abc", box.InputValue)
        End Using

        Using box As New InputBox()
            box.InputValidate = Sub(e) e.Cancel = (box.InputValue <> "ok")
            OnceShown(Of InputBox)(
                Sub(f)
                    caption = f.Text
                    f.InputValue = "abc"
                    Find(Of Button)(f, "btnOK").PerformClick()
                    afterBlank = f.DialogResult
                    Find(Of Button)(f, "btnCancel").PerformClick()
                End Sub)
            Assert.Equal(DialogResult.Cancel, box.ShowDialog("名前"))
            Assert.Equal("名前", caption)
            Assert.Equal(DialogResult.None, afterBlank)
        End Using
    End Sub

    Private Class MouseForm
        Inherits Form

        Public Sub Raise(ByVal button As MouseButtons, ByVal up As Boolean)
            Dim e As New MouseEventArgs(button, 0, 0, 0, 0)
            If up Then OnMouseUp(e) Else OnMouseMove(e)
        End Sub
    End Class

    Private Shared Sub MovePointer(ByVal position As Point)
        Cursor.Position = position
        WaitFor(Function() Control.MousePosition = position)
    End Sub

    <Fact>
    Public Sub FormMoverFollowsThePointerUntilTheLeftButtonIsReleased()
        Using form As New MouseForm() With {.StartPosition = FormStartPosition.Manual, .Location = New Point(200, 200)}
            form.Show()
            MovePointer(New Point(100, 100))
            Dim mover As New FormMover(form)

            MovePointer(New Point(130, 110))
            form.Raise(MouseButtons.None, False)
            Assert.Equal(New Point(230, 210), form.Location)

            form.Raise(MouseButtons.Right, True)
            MovePointer(New Point(140, 110))
            form.Raise(MouseButtons.None, False)
            Assert.Equal(New Point(240, 210), form.Location)

            form.Raise(MouseButtons.Left, True)
            MovePointer(New Point(200, 200))
            form.Raise(MouseButtons.None, False)
            Assert.Equal(New Point(240, 210), form.Location)
        End Using
    End Sub

    <Fact>
    Public Sub HotkeyManagerRegistersFindsAndClears()
        Using form As New Form()
            Dim manager As New HotkeyManager()
            Dim ctrlF1 As New HotKey(form.Handle, Keys.F1, HotkeyModifiers.Control, 1)
            Assert.True(manager.Register(ctrlF1))
            Assert.False(manager.Register(New HotKey(form.Handle, Keys.F2, HotkeyModifiers.Alt, 1)))
            Assert.False(manager.Register(New HotKey(form.Handle, Keys.F1, HotkeyModifiers.Control, 2)))

            Assert.Same(ctrlF1, manager.GetHotkey(New IntPtr(&H700002)))
            Assert.Same(ctrlF1, manager.GetHotKeyByKeys(Keys.F1 Or Keys.Control))

            manager.Clear()
            Assert.False(ctrlF1.IsRegist)
            Assert.Null(manager.GetHotkey(ctrlF1.lParam))
            Using again As New HotKey(form.Handle, Keys.F1, HotkeyModifiers.Control, 3)
                Assert.True(again.Register())
            End Using
            Using afterDispose As New HotKey(form.Handle, Keys.F1, HotkeyModifiers.Control, 4)
                Assert.True(afterDispose.Register())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DelayImageIsLoadedOnceTheStripIsVisible()
        Dim item As New ToolStripDelayImageMenuItem("tests", GetType(WindowsFormsTests).Assembly.Location)
        Using strip As New ContextMenuStrip()
            strip.Items.Add(item)
            Assert.Null(item.Image)

            strip.Show(0, 0)
            Dim icon As Image = item.Image
            Assert.Equal(SystemInformation.SmallIconSize, icon.Size)
            Assert.Same(icon, item.Image)
        End Using
    End Sub

    Private Shared Function VersionFile(ByVal xml As String) As Uri
        Dim p As String = Path.GetTempFileName()
        File.WriteAllText(p, xml)
        Return New Uri(p)
    End Function

    Private Shared Sub CheckVersion(ByVal uri As Uri)
        Dim checkedCount As Integer = 0
        Dim handler As EventHandler(Of EventArgs) = Sub() checkedCount += 1
        AddHandler VersionChecker.VersionChecked, handler
        VersionChecker.LoadVersionAsync(uri)
        WaitFor(Function() checkedCount = 1)
        RemoveHandler VersionChecker.VersionChecked, handler
        Assert.Equal(1, checkedCount)
    End Sub

    <Fact>
    Public Sub VersionCheckerComparesWithTheProgramsVersion()
        CheckVersion(VersionFile("<version><version>999.1</version><url>http://localhost/setup.exe</url>" &
                                 "<modifies><modify>速くなりました</modify><modify>直しました</modify></modifies></version>"))
        Assert.False(VersionChecker.IsCheckError)
        Assert.False(VersionChecker.IsLastVersion)
        Dim info As OpenVersionInfo = VersionChecker.GetVersionInfo()
        Assert.Equal(New Version(999, 1), info.Version)
        Assert.Equal("http://localhost/setup.exe", info.Uri.ToString())
        Assert.Equal({"速くなりました", "直しました"}, info.Modifies)

        CheckVersion(VersionFile("<version><version>0.1</version><url>http://localhost/setup.exe</url></version>"))
        Assert.True(VersionChecker.IsLastVersion)

        CheckVersion(VersionFile("<version><version>not a version</version></version>"))
        Assert.True(VersionChecker.IsCheckError)
        CheckVersion(New Uri(Path.Combine(Path.GetTempPath(), "missing-version.xml")))
        Assert.True(VersionChecker.IsCheckError)
    End Sub

    <Fact>
    Public Sub UpgradeFormDownloadsToFilePath()
        Dim source As String = Path.GetTempFileName()
        File.WriteAllText(source, "new version")
        Dim info As New OpenVersionInfo() With {.Version = New Version(2, 1), .Uri = New Uri(source)}
        info.Modifies.Add("直しました")
        Dim target As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())

        Using form As New UpgradeForm() With {.VersionInfo = info, .FilePath = target}
            OnceShown(Of UpgradeForm)(Sub(f) Find(Of Button)(f, "btnUpgrade").PerformClick())
            Assert.Equal(DialogResult.OK, form.ShowDialog())
        End Using
        Assert.Equal("new version", File.ReadAllText(target))
    End Sub

End Class
