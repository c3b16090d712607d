using System.Collections.Generic;
using System.Security;

namespace Ralletor.MailRemocon.Plugin
{
    /// <summary>
    /// Wraps the named values a command runs with, plus an optional password; the dictionary is
    /// held by reference, not copied.
    /// </summary>
    public class CommandParameter
    {
        private SecureString _Password;
        private Dictionary<string, string> _Items;

        /// <summary>
        /// コマンドのパラメータを初期化します。
        /// </summary>
        /// <param name="param"></param>
        public CommandParameter(Dictionary<string, string> param)
        {
            // Password stays null with this constructor, so callers must allow for a missing
            // password.
            _Items = param;
        }
        /// <summary>
        /// コマンドのパラメータを初期化します。
        /// </summary>
        /// <param name="param"></param>
        /// <param name="password"></param>
        public CommandParameter(Dictionary<string, string> param, SecureString password)
        {
            _Items = param;
            _Password = password;
        }

        public SecureString Password
        {
            get { return _Password; }
        }

        #region Items
        /// <summary>
        /// The getter throws KeyNotFoundException for an absent key; the setter adds or overwrites,
        /// changing the caller's dictionary too.
        /// </summary>
        public string this[string key]
        {
            set
            {
                Items[key] = value;
            }
            get
            {
                return Items[key];
            }
        }

        /// <summary>
        /// Null if constructed with null, in which case every lookup below throws.
        /// </summary>
        public Dictionary<string, string> Items
        {
            get { return _Items; }
        }
        #endregion

        /// <summary>
        /// キーを含んでいるか検索します。
        /// </summary>
        /// <param name="key"></param>
        /// <returns></returns>
        public bool ContainsKey(string key)
        {
            return Items.ContainsKey(key);
        }
        /// <summary>
        /// 指定されたキーの値が設定されているか検索します。
        /// </summary>
        /// <param name="key"></param>
        /// <param name="value"></param>
        /// <returns></returns>
        public bool TryGetValue(string key, ref string value)
        {
            // On a miss, value is set to null rather than left as it was.
            return Items.TryGetValue(key, out value);
        }
    }
}
