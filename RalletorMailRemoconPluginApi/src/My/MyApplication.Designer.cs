namespace Ralletor.MailRemocon.My {
    using System.ComponentModel;
    using System.Diagnostics;
    
    /// <summary>
    /// My アプリケーションのライフ サイクル イベントの提供を可能にする MyApplication クラスの定義
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "8.0.0.0")]
    internal class MyApplication : Microsoft.VisualBasic.ApplicationServices.ApplicationBase {
        [DebuggerNonUserCode()]
        public MyApplication() {
        }
    }
}
