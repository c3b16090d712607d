namespace Ralletor.MailRemocon.Plugin {
    using Microsoft.VisualBasic;
    using global::System;
    using System.Windows.Forms;

    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class CommandParameterControl : UserControl {
        //UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing) {

            try {
                if (disposing && this.components != null) {
                    this.components.Dispose();
                }
            }
            finally {
                base.Dispose(disposing);
            }

        }

        private System.ComponentModel.IContainer components;

        // メモ : 以下のプロシージャは、Windows フォーム デザイナに必要です。
        // Windows フォーム デザイナを使用して変更できます。  
        // コード エディタは使用しないでください。
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent() {
            this.SuspendLayout();
            //
            //CommandParameterControl
            //
            this.AutoScaleDimensions = new global::System.Drawing.SizeF(6f, 12f);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoValidate = global::System.Windows.Forms.AutoValidate.EnableAllowFocusChange;
            this.Name = "CommandParameterControl";
            this.Size = new global::System.Drawing.Size(322, 40);
            this.ResumeLayout(false);

        }
    }
}
