<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParameterControl
   Inherits CommandParameterControl

   'Windows フォーム デザイナで必要です。
   Private components As System.ComponentModel.IContainer
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents cmbExitOption As System.Windows.Forms.ComboBox

   'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing AndAlso Not components Is Nothing Then
         components.Dispose()
      End If
      MyBase.Dispose(disposing)
   End Sub

   'Windows フォーム デザイナで必要です。
   'この方法を使用して変更できます。
   'コード エディタを使用して変更しないでください。
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Me.Label1 = New System.Windows.Forms.Label()
      Me.cmbExitOption = New System.Windows.Forms.ComboBox()
      Me.SuspendLayout()
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.Location = New System.Drawing.Point(0, 0)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(70, 12)
      Me.Label1.TabIndex = 0
      Me.Label1.Text = "終了方法(&E):"
      '
      'cmbExitOption
      '
      Me.cmbExitOption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cmbExitOption.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
      Me.cmbExitOption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cmbExitOption.FormattingEnabled = True
      Me.cmbExitOption.ItemHeight = 32
      Me.cmbExitOption.Location = New System.Drawing.Point(2, 15)
      Me.cmbExitOption.Name = "cmbExitOption"
      Me.cmbExitOption.Size = New System.Drawing.Size(317, 38)
      Me.cmbExitOption.TabIndex = 1
      '
      'ParameterUserControl
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
      Me.Controls.Add(Me.cmbExitOption)
      Me.Controls.Add(Me.Label1)
      Me.Name = "ParameterUserControl"
      Me.Size = New System.Drawing.Size(322, 58)
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
End Class
