Namespace Plugin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParameterControl
    Inherits CommandParameterControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'コンポーネント デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャはコンポーネント デザイナで必要です。
    'コンポーネント デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnPreview = New System.Windows.Forms.Button
        Me.cmbSize = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbExtension = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblFileSize = New System.Windows.Forms.Label
        Me.chkRotateFlip = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "画像サイズ(&S):"
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(194, 48)
        Me.btnPreview.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(125, 23)
        Me.btnPreview.TabIndex = 7
        Me.btnPreview.Text = "プレビューを表示(&P)"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'cmbSize
        '
        Me.cmbSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSize.FormattingEnabled = True
        Me.cmbSize.Items.AddRange(New Object() {"デスクトップと同じ", "864×480", "800×600", "800×480", "640×480", "400×240", "320×240", "176×144"})
        Me.cmbSize.Location = New System.Drawing.Point(3, 15)
        Me.cmbSize.Name = "cmbSize"
        Me.cmbSize.Size = New System.Drawing.Size(117, 20)
        Me.cmbSize.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(126, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "拡張子(&E):"
        '
        'cmbExtension
        '
        Me.cmbExtension.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExtension.FormattingEnabled = True
        Me.cmbExtension.Items.AddRange(New Object() {"gif", "jpg", "png"})
        Me.cmbExtension.Location = New System.Drawing.Point(128, 15)
        Me.cmbExtension.Name = "cmbExtension"
        Me.cmbExtension.Size = New System.Drawing.Size(56, 20)
        Me.cmbExtension.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(192, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "大体のファイルサイズ:"
        '
        'lblFileSize
        '
        Me.lblFileSize.AutoSize = True
        Me.lblFileSize.Location = New System.Drawing.Point(192, 18)
        Me.lblFileSize.Name = "lblFileSize"
        Me.lblFileSize.Size = New System.Drawing.Size(38, 12)
        Me.lblFileSize.TabIndex = 5
        Me.lblFileSize.Text = "Label4"
        '
        'chkRotateFlip
        '
        Me.chkRotateFlip.AutoSize = True
        Me.chkRotateFlip.Location = New System.Drawing.Point(3, 52)
        Me.chkRotateFlip.Name = "chkRotateFlip"
        Me.chkRotateFlip.Size = New System.Drawing.Size(152, 16)
        Me.chkRotateFlip.TabIndex = 6
        Me.chkRotateFlip.Text = "右回りに 90°回転する(&R)"
        Me.chkRotateFlip.UseVisualStyleBackColor = True
        '
        'ParameterControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.Controls.Add(Me.chkRotateFlip)
        Me.Controls.Add(Me.lblFileSize)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbExtension)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbSize)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ParameterControl"
        Me.Size = New System.Drawing.Size(322, 71)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents cmbSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbExtension As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblFileSize As System.Windows.Forms.Label
    Friend WithEvents chkRotateFlip As System.Windows.Forms.CheckBox
End Class
End Namespace
