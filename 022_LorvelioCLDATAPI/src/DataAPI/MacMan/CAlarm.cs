/*
 * Holds one alarm record as plain get/set properties: an error code, the date and time it
 * occurred, a number, a message and an integer for the part where it occurred. No property parses,
 * validates or converts its value, so a caller fills the record by setting each property after the
 * empty constructor.
 */
using System;

namespace Lorvelio.CLDATAPI.DataAPI.MacMan
{
    /// <summary>
    /// アラーム情報クラス
    /// </summary>
    public class CAlarm
    {
        #region メンバ変数

        /// <summary>エラーコード</summary>
        private string mcode;
        /// <summary>アラーム発生日付</summary>
        private string mdate;
        /// <summary>アラーム発生時刻</summary>
        private string mtime;
        /// <summary>アラーム番号</summary>
        private string mnumber;
        /// <summary>エラーメッセージ</summary>
        private string mmessage;
        /// <summary>アラーム発生部</summary>
        private int mobject;
        #endregion

        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CAlarm()
        {
        }
        #endregion

        #region プロパティ

        /// <summary>
        /// アラーム発生日付
        /// </summary>
        public string Date
        {
            // This is kept as a separate string from Time and is never combined with it or parsed
            // into a date, so its format is whatever the setter received.
            get { return mdate; }
            // Any string is accepted, including null or empty. An alarm that never had this set
            // returns null.
            set { mdate = value; }
        }
        /// <summary>
        /// エラーコード
        /// </summary>
        public string Code
        {
            get { return mcode; }
            set { mcode = value; }
        }
        /// <summary>
        /// アラーム発生時刻
        /// </summary>
        public string Time
        {
            get { return mtime; }
            set { mtime = value; }
        }
        /// <summary>
        /// エラー番号
        /// </summary>
        public string Number
        {
            get { return mnumber; }
            set { mnumber = value; }
        }
        /// <summary>
        /// エラーメッセージ
        /// </summary>
        public string Message
        {
            get { return mmessage; }
            set { mmessage = value; }
        }
        /// <summary>
        /// アラーム発生部
        /// </summary>
        public int Object
        {
            // The backing field is an int, so this returns 0 until it is set rather than null like
            // the string properties.
            get { return mobject; }
            set { mobject = value; }
        }
        #endregion
    }
}
