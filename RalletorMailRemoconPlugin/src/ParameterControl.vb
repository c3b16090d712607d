Imports System.Runtime
Imports System.Windows.Forms

Public Class ParameterControl
   Inherits CommandParameterControl

   Public Overrides Sub UpdateParameter()
      ' Stores the display text; ExitOption.ConvertToExitType matches on this exact string.
      Me.Parameter(ParameterKey.ExitType) = Me.cmbExitOption.Text
   End Sub

   ''' <summary>
   ''' Blocks leaving the control while nothing is selected; a Nothing argument is ignored.
   ''' </summary>
   Private Sub ValidateExitOption(ByVal e As System.ComponentModel.CancelEventArgs)
      If Me.cmbExitOption.SelectedIndex = -1 AndAlso e IsNot Nothing Then
         e.Cancel = True
      End If
   End Sub

   ''' <summary>
   ''' Six slots, indexes 0 to 5, parallel to the item order added in Load. DrawItem looks icons up
   ''' by item index, so both lists must change together.
   ''' </summary>
   Private ExitTypeIcons(5) As Bitmap

   Private Sub ParameterUserControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      ' NT 6 and later label suspend as スリープ, earlier versions as スタンバイ; the other five items keep
      ' the same positions in both branches.
      If Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major >= 6 Then
         Me.cmbExitOption.Items.Add("シャットダウン")
         Me.cmbExitOption.Items.Add("再起動")
         Me.cmbExitOption.Items.Add("スリープ")
         Me.cmbExitOption.Items.Add("休止状態")
         Me.cmbExitOption.Items.Add("ログオフ")
         Me.cmbExitOption.Items.Add("ロック")

         Me.ExitTypeIcons(0) = My.Resources.Shutdown
         Me.ExitTypeIcons(1) = My.Resources.Reboot
         Me.ExitTypeIcons(2) = My.Resources.Sleep
         Me.ExitTypeIcons(3) = My.Resources.Hibernate
         Me.ExitTypeIcons(4) = My.Resources.Loggoff
         Me.ExitTypeIcons(5) = My.Resources.Lock
      Else
         Me.cmbExitOption.Items.Add("シャットダウン")
         Me.cmbExitOption.Items.Add("再起動")
         Me.cmbExitOption.Items.Add("スタンバイ")
         Me.cmbExitOption.Items.Add("休止状態")
         Me.cmbExitOption.Items.Add("ログオフ")
         Me.cmbExitOption.Items.Add("ロック")

         Me.ExitTypeIcons(0) = My.Resources.Shutdown
         Me.ExitTypeIcons(1) = My.Resources.Reboot
         Me.ExitTypeIcons(2) = My.Resources.Standby
         Me.ExitTypeIcons(3) = My.Resources.Hibernate
         Me.ExitTypeIcons(4) = My.Resources.Loggoff
         Me.ExitTypeIcons(5) = My.Resources.Lock
      End If

      If MyBase.Parameter.ContainsKey(ParameterKey.ExitType) Then
         Me.cmbExitOption.Text = MyBase.Parameter(ParameterKey.ExitType)
      Else
         ' With no stored value the first item is selected, so a new parameter starts as shutdown
         ' rather than empty.
         Me.cmbExitOption.SelectedIndex = 0
      End If
   End Sub

   Private Sub ParameterUserControl_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
      Me.ValidateExitOption(e)
   End Sub

   Private Sub cmbExitOption_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbExitOption.DrawItem
      ' Index is -1 when there is no item to draw, which would fall outside ExitTypeIcons.
      If e.Index = -1 Then Return

      Dim cmb As ComboBox = DirectCast(sender, ComboBox)

      Using selBrush As New SolidBrush(SystemColors.Highlight), backBrush As New SolidBrush(cmb.BackColor)

         ' Created later per state, outside the Using, so the Finally disposes it.
         Dim foreBrush As SolidBrush = Nothing
         Try
            '背景の描画
            e.Graphics.FillRectangle(backBrush, e.Bounds)

            'フォーカスのある項目の場合
            'e.Stateで調べなければならない
            'e.FocusRectangleを通すとフォーカスがない
            Dim selRect As Rectangle
            If CBool(e.State And DrawItemState.Selected) Then
               'The Bounds property doesn't give correct height on first item
               selRect = New Rectangle(e.Bounds.X, e.Bounds.Y, cmb.Width, cmb.GetItemHeight(e.Index))
               '選択している項目を塗りつぶし
               e.Graphics.FillRectangle(selBrush, selRect)
               'focusの描画
               e.DrawFocusRectangle()
            End If

            ' A 24-pixel icon inset 4 pixels fits the 32-pixel ItemHeight: 4 + 24 + 4 = 32.
            e.Graphics.DrawImage(Me.ExitTypeIcons(e.Index), e.Bounds.X + 4, e.Bounds.Y + 4, 24, 24)

            'テキストの描画
            'テキストカラー

            If CBool(e.State And DrawItemState.Selected) Then
               foreBrush = New SolidBrush(SystemColors.HighlightText)
            Else
               foreBrush = New SolidBrush(SystemColors.WindowText)
            End If

            Dim sf As New StringFormat()
            sf.Alignment = StringAlignment.Near
            sf.LineAlignment = StringAlignment.Center

            ' Text starts 34 pixels in: the icon spans 4 to 28, leaving a 6-pixel gap.
            e.Graphics.DrawString(cmb.Items(e.Index).ToString(), _
                                  e.Font, _
                                  foreBrush, New Rectangle(e.Bounds.X + 34, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sf)
            sf.Dispose()

         Finally
            If foreBrush IsNot Nothing Then
               foreBrush.Dispose()
            End If
         End Try

      End Using
   End Sub

End Class
