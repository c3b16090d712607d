<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstCommand = New System.Windows.Forms.ListBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.pnlParameter = New System.Windows.Forms.Panel
        Me.btnExecute = New System.Windows.Forms.Button
        Me.lblResult = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "コマンド(&C):"
        '
        'lstCommand
        '
        Me.lstCommand.FormattingEnabled = True
        Me.lstCommand.ItemHeight = 12
        Me.lstCommand.Location = New System.Drawing.Point(12, 24)
        Me.lstCommand.Name = "lstCommand"
        Me.lstCommand.Size = New System.Drawing.Size(150, 208)
        Me.lstCommand.TabIndex = 1
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(174, 24)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(322, 30)
        Me.lblDescription.TabIndex = 2
        '
        'pnlParameter
        '
        Me.pnlParameter.Location = New System.Drawing.Point(174, 60)
        Me.pnlParameter.Name = "pnlParameter"
        Me.pnlParameter.Size = New System.Drawing.Size(322, 140)
        Me.pnlParameter.TabIndex = 3
        '
        'btnExecute
        '
        Me.btnExecute.Location = New System.Drawing.Point(421, 209)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(75, 23)
        Me.btnExecute.TabIndex = 4
        Me.btnExecute.Text = "実行(&X)"
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'lblResult
        '
        Me.lblResult.Location = New System.Drawing.Point(10, 243)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(486, 30)
        Me.lblResult.TabIndex = 5
        '
        'MainForm
        '
        Me.AcceptButton = Me.btnExecute
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 282)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.btnExecute)
        Me.Controls.Add(Me.pnlParameter)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lstCommand)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ralletor MailRemocon"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstCommand As System.Windows.Forms.ListBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents pnlParameter As System.Windows.Forms.Panel
    Friend WithEvents btnExecute As System.Windows.Forms.Button
    Friend WithEvents lblResult As System.Windows.Forms.Label
End Class
