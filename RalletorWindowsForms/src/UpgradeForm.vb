Imports System.Net

''' <summary>
''' アップグレード画面
''' </summary>
Public Class UpgradeForm

    Private WithEvents client As WebClient

    Public Property VersionInfo As OpenVersionInfo
    Public Property FilePath As String

#Region "Event Listeners"

    ''' <summary>
    ''' フォームのロード処理
    ''' </summary>
    Private Sub UpgradeForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Fixes the client area at 384 by 342, then uses the resulting outer window size as the
        ' minimum, so the form can grow but never shrink below its first layout.
        Me.ClientSize = New Size(384, 342)
        Me.MinimumSize = Me.Size

        '画面を組み立て
        lblMainMessage.Text = String.Format("新しいバージョン {0}.{1} が公開されています。", Me.VersionInfo.Version.Major, Me.VersionInfo.Version.Minor)

        ' Each change description in the version info becomes one list entry, which
        ' lstModify_DrawItem then paints.
        lstModify.Items.AddRange(Me.VersionInfo.Modifies.ToArray)

        ' Stays empty until client_DownloadProgressChanged reports the first bytes.
        lblProgress.Text = String.Empty
    End Sub

    ''' <summary>
    ''' フォームのクローズ
    ''' </summary>
    Private Sub UpgradeForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'ダウンロードを中止
        If Me.client IsNot Nothing Then
            ' Closing the form during a download cancels it, and the cancelled completion then
            ' arrives in client_DownloadFileCompleted.
            Me.client.CancelAsync()
        End If
    End Sub

#Region "List"

    ''' <summary>
    ''' 項目を描画する
    ''' </summary>
    Private Sub lstModify_DrawItem(sender As Object, e As DrawItemEventArgs) Handles lstModify.DrawItem

        ' Index is -1 when the control draws with no item, as in an empty list, so there is
        ' nothing to paint.
        If e.Index = -1 Then
            Exit Sub
        End If

        Dim lst As ListBox = DirectCast(sender, ListBox)

        Using bgBrush As New SolidBrush(lst.BackColor)
            e.Graphics.FillRectangle(bgBrush, e.Bounds)

            Dim selRect As Rectangle
            Dim selBrush As SolidBrush
            If (e.State And DrawItemState.Selected) <> 0 Then

                ' The highlight spans the full list width at the item's height, rather than only
                ' e.Bounds.
                selRect = New Rectangle(e.Bounds.X, e.Bounds.Y, lst.Width, lst.GetItemHeight(e.Index))
                selBrush = New SolidBrush(SystemColors.Highlight)

                Try
                    e.Graphics.FillRectangle(selBrush, selRect)
                Finally
                    If selBrush IsNot Nothing Then
                        selBrush.Dispose()
                    End If
                End Try

                e.DrawFocusRectangle()
            End If

            'アイテムの境界線
            e.Graphics.DrawLine(Pens.Silver, e.Bounds.X, e.Bounds.Bottom - 1, e.Bounds.Right, e.Bounds.Bottom - 1)

            Dim txtColor As Color
            ' The selection state picks the text colour so the text stays readable on the
            ' highlight fill drawn above.
            txtColor = If(Convert.ToBoolean(e.State And DrawItemState.Selected), SystemColors.HighlightText, SystemColors.WindowText)

            ' WordBreak wraps long descriptions inside the item bounds, and VerticalCenter centres
            ' them vertically.
            TextRenderer.DrawText(e.Graphics, lst.Items(e.Index).ToString(), e.Font, e.Bounds, txtColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
        End Using
    End Sub

    ''' <summary>
    ''' 描画のイベント
    ''' </summary>
    Private Sub lstModify_SizeChanged(sender As Object, e As EventArgs) Handles lstModify.SizeChanged
        ' Wrapped text depends on the list width, so a resize repaints every item rather than only
        ' the newly exposed area.
        lstModify.Invalidate()
    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' アップグレードのクリックイベント
    ''' </summary>
    Private Sub btnUpgrade_Click(sender As Object, e As EventArgs) Handles btnUpgrade.Click
        btnUpgrade.Hide()
        lblMainMessage.Text = String.Format("バージョン {0}.{1} をダウンロードしています。", Me.VersionInfo.Version.Major, Me.VersionInfo.Version.Minor)

        'ダウンロードする
        client = New WebClient
        ' The download runs in the background, and progress and completion come back as client
        ' events that the WithEvents field routes to the handlers below.
        client.DownloadFileAsync(Me.VersionInfo.Uri, Me.FilePath)

        btnCancel.Show()
    End Sub

    ''' <summary>
    ''' キャンセルのクリックイベント
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        'ダウンロードを中止
        If Me.client IsNot Nothing Then
            Me.client.CancelAsync()
        End If

        ' Setting DialogResult closes the modal form, and Upgrader treats Cancel as an abandoned
        ' upgrade.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

#End Region

#Region "Client"

    ''' <summary>
    ''' ダウンロード完了イベント
    ''' </summary>
    Private Sub client_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles client.DownloadFileCompleted
        ' Cancellation is checked both with and without an error, and either way the dialog closes
        ' as Cancel; only a real error shows its message first.
        If e.Error IsNot Nothing Then
            If e.Cancelled = True Then
                'キャンセルによるエラー
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Exit Sub
            End If
            MessageBox.Show(e.Error.Message, Me.Text, MessageBoxButtons.OK)
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        If e.Cancelled = True Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        ' Brings the completion indicator forward and repaints it at once, and the 15 ms sleep
        ' holds the UI thread before OK closes the dialog and Upgrader runs the file.
        prgComplete.BringToFront()
        prgComplete.Refresh()
        System.Threading.Thread.Sleep(15)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' ダウンロード進行状況が更新された時
    ''' </summary>
    Private Sub client_DownloadProgressChanged(sender As Object, e As System.Net.DownloadProgressChangedEventArgs) Handles client.DownloadProgressChanged
        ' For example, 512 of 2048 bytes gives ProgressPercentage 25, and Update repaints at once
        ' instead of waiting for the message loop.
        prgProgressBar.Value = e.ProgressPercentage
        prgProgressBar.Update()
        lblProgress.Text = String.Format("{0} / {1}", ByteUnit.FormatByte(e.BytesReceived), ByteUnit.FormatByte(e.TotalBytesToReceive))
        lblProgress.Update()
    End Sub

#End Region

#End Region

End Class
