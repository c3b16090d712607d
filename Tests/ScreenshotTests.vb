Imports Ralletor.MailRemocon
Imports Ralletor.MailRemocon.Plugin

Public Class ScreenshotTests

    <Fact>
    Public Sub ControlShowsTheSizeAndRoundTripsTheChoice()
        Dim control As New ParameterControl()
        Using form As Form = Show(control)
            Find(Of ComboBox)(control, "cmbSize").Text = "640×480"
            Find(Of ComboBox)(control, "cmbExtension").Text = "jpg"
            Find(Of CheckBox)(control, "chkRotateFlip").Checked = True
            Assert.Equal("約 64 KB", Find(Of Label)(control, "lblFileSize").Text)
            control.UpdateParameter()
        End Using

        Dim restored As New ParameterControl()
        restored.Parameter = control.Parameter
        Using form As Form = Show(restored)
            Assert.Equal("640×480", Find(Of ComboBox)(restored, "cmbSize").Text)
            Assert.Equal("jpg", Find(Of ComboBox)(restored, "cmbExtension").Text)
            Assert.True(Find(Of CheckBox)(restored, "chkRotateFlip").Checked)

            Find(Of CheckBox)(restored, "chkRotateFlip").Checked = False
            restored.UpdateParameter()
            Assert.False(restored.Parameter.ContainsKey(ParameterKey.RotateFlip))
        End Using
    End Sub

    <Theory>
    <InlineData(False, 640, 480)>
    <InlineData(True, 480, 640)>
    Public Sub PreviewShowsTheCaptureAtTheChosenSize(ByVal rotate As Boolean, ByVal width As Integer, ByVal height As Integer)
        Dim control As New ParameterControl()
        Dim shown As Image = Nothing
        Using form As Form = Show(control)
            Find(Of ComboBox)(control, "cmbSize").Text = "640×480"
            Find(Of ComboBox)(control, "cmbExtension").Text = "png"
            Find(Of CheckBox)(control, "chkRotateFlip").Checked = rotate
            OnceShown(Of PreviewForm)(
                Sub(preview)
                    shown = Find(Of PictureBox)(preview, "picPreview").BackgroundImage
                    preview.Close()
                End Sub)
            Find(Of Button)(control, "btnPreview").PerformClick()
        End Using

        Assert.Equal(New Size(width, height), shown.Size)
    End Sub

End Class
