using System;

namespace Lorvelio.CLDATAPI.DataAPI
{
    /// <summary>
    /// 復旧不能な例外
    /// </summary>
    public class CAPISpecException
        : ApplicationException
    {
        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="strMessage">エラーメッセージ</param>
        public CAPISpecException(string strMessage)
            : base(strMessage)
        {
        }
        #endregion
    }
}
