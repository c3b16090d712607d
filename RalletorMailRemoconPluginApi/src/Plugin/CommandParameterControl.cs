using System.Collections.Generic;
using System.Windows.Forms;

namespace Ralletor.MailRemocon.Plugin
{
    public partial class CommandParameterControl
    {
        private Dictionary<string, string> _Parameter;

        public CommandParameterControl()
        {
            // Starts empty so Parameter is never null unless a caller assigns null.
            _Parameter = new Dictionary<string, string>();

            InitializeComponent();
        }

        /// <summary>
        /// パラメータを取得または設定します。
        /// </summary>
        /// <returns></returns>
        public Dictionary<string, string> Parameter
        {
            get { return _Parameter; }
            // Replaces the dictionary outright; later edits affect whatever dictionary was
            // assigned.
            set { _Parameter = value; }
        }

        /// <summary>
        /// コマンドパネルからの情報を_parameterに入れる関数です。
        /// </summary>
        public virtual void UpdateParameter()
        {
        }
    }
}
