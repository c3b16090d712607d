Imports System.Drawing.Imaging
Imports System.IO

Namespace Plugin
Public Class ParameterControl
    Public Overrides Sub UpdateParameter()
        Parameter(ParameterKey.Size) = cmbSize.Text
        Parameter(ParameterKey.Extension) = cmbExtension.Text
        If chkRotateFlip.Checked Then
            Parameter(ParameterKey.RotateFlip) = "右回り 90°回転する"
        Else
            ' Only the key's presence marks the turn, because Load never reads the stored text.
            ' Unchecking must therefore remove the key.
            If Parameter.ContainsKey(ParameterKey.RotateFlip) Then Parameter.Remove(ParameterKey.RotateFlip)
        End If
    End Sub

    ''' <summary>
    ''' Rows follow the cmbSize item order and columns follow cmbExtension (gif, jpg, png).
    ''' Reordering or adding items in either list must update this table, or DispFileSize reads the
    ''' wrong cell or throws. Example: 640×480 as jpg is cell (4, 1), shown as "約 64 KB".
    ''' </summary>
    Private fileSizeKB(,) As String = New String(,) {{"153", "206", "363"}, _
                                       {"66", "78", "196"}, _
                                       {"76", "87", "222"}, _
                                       {"63", "74", "133"}, _
                                       {"52", "64", "131"}, _
                                       {"20", "25", "54"}, _
                                       {"17", "21", "42"}, _
                                       {"7", "9", "17"}}
    Private fileSizePacket(,) As String = New String(,) {{"1,224", "1,648", "2,904"}, _
                                       {"528", "624", "1,568"}, _
                                       {"608", "696", "1,776"}, _
                                       {"504", "592", "1,064"}, _
                                       {"416", "512", "1,048"}, _
                                       {"160", "200", "432"}, _
                                       {"136", "168", "336"}, _
                                       {"56", "72", "136"}}

    Private Sub DispFileSize()
        ' Load sets the size before the extension, so the first call returns here. The label
        ' updates only once both lists have a selection.
        If cmbSize.SelectedIndex = -1 Then Return
        If cmbExtension.SelectedIndex = -1 Then Return

        Dim x As Integer = cmbSize.SelectedIndex
        Dim y As Integer = cmbExtension.SelectedIndex

        lblFileSize.Text = String.Format("約 {0} KB", fileSizeKB(x, y))
    End Sub

    Private Sub ParameterControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Parameter.ContainsKey(ParameterKey.Size) Then
            cmbSize.Text = Parameter(ParameterKey.Size)
        Else
            cmbSize.SelectedIndex = 0
        End If

        If Parameter.ContainsKey(ParameterKey.Extension) Then
            cmbExtension.Text = Parameter(ParameterKey.Extension)
        Else
            cmbExtension.SelectedIndex = 0
        End If

        If Parameter.ContainsKey(ParameterKey.RotateFlip) Then
            chkRotateFlip.Checked = True
        Else
            chkRotateFlip.Checked = False
        End If
    End Sub

    Private Sub cmbSize_SelectedIndexChanged( _
      ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles cmbSize.SelectedIndexChanged
        DispFileSize()
    End Sub

    Private Sub cmbExtension_SelectedIndexChanged( _
      ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles cmbExtension.SelectedIndexChanged
        DispFileSize()
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Dim screenshotImage As Bitmap

        Using bmpStream As New MemoryStream()
            Using bmp As Bitmap = Screenshot.CreateScreenshot(Screenshot.ConvertKeyToSize(cmbSize.Text), _
                                                   chkRotateFlip.Checked)
                Dim imageFormat As ImageFormat = Screenshot.ConvertKeyToImageFormat(cmbExtension.Text)
                bmp.Save(bmpStream, imageFormat)
            End Using
            bmpStream.Position = 0

            ' Saving and reloading makes the preview show the chosen format's encoding, such as
            ' jpg compression, rather than the raw capture. The copy no longer needs the stream.
            Using loaded As Image = Image.FromStream(bmpStream)
                screenshotImage = New Bitmap(loaded)
            End Using
        End Using

        Using dlg As New PreviewForm()
            dlg.picPreview.BackgroundImage = screenshotImage
            dlg.ShowDialog(Me.ParentForm)
        End Using
        screenshotImage.Dispose()
    End Sub
End Class

Public NotInheritable Class ParameterKey
    Inherits ParameterKeyBase
    Public Shared ReadOnly Size As String = "0_Size"
    Public Shared ReadOnly Extension As String = "1_Extension"
    Public Shared ReadOnly RotateFlip As String = "2_RotateFlip"
    ''' <summary>
    ''' No instances are made; the keys are used only through the shared fields.
    ''' </summary>
    Private Sub New()
    End Sub
End Class
End Namespace
