<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpgradeForm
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
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstModify = New System.Windows.Forms.ListBox()
        Me.lblModify = New System.Windows.Forms.Label()
        Me.lblMainMessage = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnUpgrade = New System.Windows.Forms.Button()
        Me.prgProgressBar = New System.Windows.Forms.ProgressBar()
        Me.prgComplete = New System.Windows.Forms.ProgressBar()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblFormLine = New System.Windows.Forms.Label()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstModify
        '
        Me.lstModify.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstModify.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstModify.FormattingEnabled = True
        Me.lstModify.ItemHeight = 44
        Me.lstModify.Location = New System.Drawing.Point(22, 73)
        Me.lstModify.Name = "lstModify"
        Me.lstModify.Size = New System.Drawing.Size(343, 136)
        Me.lstModify.TabIndex = 2
        '
        'lblModify
        '
        Me.lblModify.AutoSize = True
        Me.lblModify.Location = New System.Drawing.Point(20, 56)
        Me.lblModify.Name = "lblModify"
        Me.lblModify.Size = New System.Drawing.Size(72, 12)
        Me.lblModify.TabIndex = 1
        Me.lblModify.Text = "更新内容(&M):"
        '
        'lblMainMessage
        '
        Me.lblMainMessage.AutoSize = True
        Me.lblMainMessage.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMainMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.lblMainMessage.Location = New System.Drawing.Point(20, 20)
        Me.lblMainMessage.Name = "lblMainMessage"
        Me.lblMainMessage.Size = New System.Drawing.Size(242, 16)
        Me.lblMainMessage.TabIndex = 0
        Me.lblMainMessage.Text = "新しいバージョンが公開されています。"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(279, 11)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 30)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnUpgrade
        '
        Me.btnUpgrade.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpgrade.Location = New System.Drawing.Point(187, 11)
        Me.btnUpgrade.Name = "btnUpgrade"
        Me.btnUpgrade.Size = New System.Drawing.Size(86, 30)
        Me.btnUpgrade.TabIndex = 0
        Me.btnUpgrade.Text = "アップグレード"
        Me.btnUpgrade.UseVisualStyleBackColor = True
        '
        'prgProgressBar
        '
        Me.prgProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prgProgressBar.Location = New System.Drawing.Point(22, 244)
        Me.prgProgressBar.Name = "prgProgressBar"
        Me.prgProgressBar.Size = New System.Drawing.Size(343, 23)
        Me.prgProgressBar.TabIndex = 4
        '
        'prgComplete
        '
        Me.prgComplete.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prgComplete.Location = New System.Drawing.Point(22, 244)
        Me.prgComplete.Name = "prgComplete"
        Me.prgComplete.Size = New System.Drawing.Size(343, 23)
        Me.prgComplete.TabIndex = 5
        Me.prgComplete.Value = 100
        '
        'lblProgress
        '
        Me.lblProgress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProgress.Location = New System.Drawing.Point(150, 227)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(215, 14)
        Me.lblProgress.TabIndex = 3
        Me.lblProgress.Text = "100/200"
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.Control
        Me.pnlBottom.Controls.Add(Me.btnUpgrade)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 289)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(384, 53)
        Me.pnlBottom.TabIndex = 6
        '
        'lblFormLine
        '
        Me.lblFormLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.lblFormLine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblFormLine.Location = New System.Drawing.Point(0, 288)
        Me.lblFormLine.Name = "lblFormLine"
        Me.lblFormLine.Size = New System.Drawing.Size(384, 1)
        Me.lblFormLine.TabIndex = 27
        '
        'UpgradeForm
        '
        Me.AcceptButton = Me.btnUpgrade
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(384, 342)
        Me.Controls.Add(Me.lblFormLine)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.prgProgressBar)
        Me.Controls.Add(Me.lblModify)
        Me.Controls.Add(Me.lblMainMessage)
        Me.Controls.Add(Me.lstModify)
        Me.Controls.Add(Me.prgComplete)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UpgradeForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "のアップグレード"
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstModify As System.Windows.Forms.ListBox
    Friend WithEvents lblModify As System.Windows.Forms.Label
    Friend WithEvents lblMainMessage As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnUpgrade As System.Windows.Forms.Button
    Friend WithEvents prgProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents prgComplete As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblFormLine As System.Windows.Forms.Label
End Class
