using System;

namespace Lorvelio.CLDATAPI.Enumerations
{
    /// <summary>
    /// 非サポート機能例外クラス
    /// </summary>
    internal class CNotSupportedSubSystem
        : NotSupportedException
    {
        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="strMessage">エラーメッセージ</param>
        public CNotSupportedSubSystem(string strMessage)
            : base(strMessage)
        {
        }
        #endregion
    }
}
