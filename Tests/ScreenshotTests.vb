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
    <InlineData(False, "デスクトップと同じ", "jpg", 1024, 768)>
    <InlineData(True, "640×480", "png", 480, 640)>
    Public Sub PreviewShowsTheCaptureAtTheChosenSize(ByVal rotate As Boolean, ByVal sizeKey As String, ByVal extension As String, ByVal width As Integer, ByVal height As Integer)
        Dim control As New ParameterControl()
        Dim shown As Size
        Dim drawn As Color
        Dim background As Color
        Using form As Form = Show(control)
            Find(Of ComboBox)(control, "cmbSize").Text = sizeKey
            Find(Of ComboBox)(control, "cmbExtension").Text = extension
            Find(Of CheckBox)(control, "chkRotateFlip").Checked = rotate
            OnceShown(Of PreviewForm)(
                Sub(preview)
                    Dim picture As PictureBox = Find(Of PictureBox)(preview, "picPreview")
                    shown = picture.BackgroundImage.Size
                    background = picture.BackColor
                    picture.Refresh()
                    ' The middle of the screen shows the middle of the capture, not the background.
                    Using pixel As New Bitmap(1, 1)
                        Using g As Graphics = Graphics.FromImage(pixel)
                            g.CopyFromScreen(picture.PointToScreen(New Point(picture.Width \ 2, picture.Height \ 2)), Point.Empty, New Size(1, 1))
                        End Using
                        drawn = pixel.GetPixel(0, 0)
                    End Using
                    preview.Close()
                End Sub)
            Find(Of Button)(control, "btnPreview").PerformClick()
        End Using

        Assert.Equal(New Size(width, height), shown)
        Assert.NotEqual(background.ToArgb(), drawn.ToArgb())
    End Sub

End Class
