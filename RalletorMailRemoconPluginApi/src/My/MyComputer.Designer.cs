namespace Ralletor.MailRemocon.My {
    using global::System;
    using global::System.Diagnostics;
    using global::System.ComponentModel;

    /// <summary>
    /// My コンピューターのあらゆる共通オブジェクトへのアクセスを提供するモジュール
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "8.0.0.0")]
    internal class MyComputer : Microsoft.VisualBasic.Devices.Computer {
        [EditorBrowsable(EditorBrowsableState.Never)]
        [DebuggerHidden()]
        public MyComputer() {
        }
    }
}
