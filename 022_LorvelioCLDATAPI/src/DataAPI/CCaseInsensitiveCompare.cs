/*
 * Compares two objects without regard to letter case, optionally in reverse order. The direction
 * is fixed when the comparer is constructed, and each Compare call hands the pair to a new
 * CaseInsensitiveComparer.
 */
using System.Collections;
using System.Collections.Generic;

namespace Lorvelio.CLDATAPI.DataAPI
{
    /// <summary>
    /// 大文字小文字を区別なく比較する
    /// </summary>
    internal class CCaseInsensitiveCompare
        : IComparer
    {
        #region メンバ変数

        /// <summary>
        /// Chosen once in the constructor and never changed afterwards, so one instance always
        /// sorts in a single direction.
        /// </summary>
        private bool m_blnRevesre;
        #endregion
        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="blnRevesre">trueの場合：逆順で比較する</param>
        public CCaseInsensitiveCompare(bool blnRevesre)
        {
            m_blnRevesre = blnRevesre;
        }
        #endregion
        #region メソッド

        /// <summary>
        /// xとyを大文字小文字の区別なく比較する
        /// IComparerの実装
        /// </summary>
        /// <param name="x">比較対象オブジェクト</param>
        /// <param name="y">比較対象オブジェクト</param>
        /// <returns>xよりyが大きければ0以上</returns>
        public int Compare(object x, object y)
        {
            // Swapping the arguments flips the sign of the result. For example, "a" against "B" is
            // negative in normal order and positive when reversed.
            if (true == m_blnRevesre)
            {
                return new CaseInsensitiveComparer().Compare(y, x);
            }
            else
            {
                return new CaseInsensitiveComparer().Compare(x, y);
            }
        }
        #endregion
    }
}
