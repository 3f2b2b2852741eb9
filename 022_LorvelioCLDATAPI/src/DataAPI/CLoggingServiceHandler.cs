using Lorvelio.Interop.P300SLP;

using Lorvelio.CLDATAPI.Enumerations;

namespace Lorvelio.CLDATAPI.DataAPI
{
    /// <summary>
    /// サービスからのログレベル通知イベント処理用クラス
    /// </summary>
    internal class CLoggingServiceHandler
    {
        /// <summary>
        /// ログレベル変更フラグ
        /// </summary>
        private bool m_blnLogEventChanged;

        /// <summary>
        /// CLoggingServiceHandler
        /// </summary>
        public CLoggingServiceHandler()
        {
            m_blnLogEventChanged = false;
        }

        /// <summary>
        /// ログイベントハンドラ フック
        /// </summary>
        /// <param name="p">ロガークラス</param>
        public void HookLog(ApiLog p)
        {
            // The event is static, so this handler stays subscribed for all ApiLog instances and
            // keeps this object alive until UnHookLog runs; the parameter is not used.
            ApiLog.logLevelChanged += new ApiLog.logLevelChangedEventHandler(this.LogLevelChangedEventHandler);
        }

        /// <summary>
        /// ログイベントハンドラ フック解除
        /// </summary>
        /// <param name="p">ロガークラス</param>
        public void UnHookLog(ApiLog p)
        {
            // Removal matches by target and method, so a new delegate over the same method
            // detaches the one added in HookLog; calling this without a prior hook does nothing.
            ApiLog.logLevelChanged -= new ApiLog.logLevelChangedEventHandler(this.LogLevelChangedEventHandler);
        }

        /// <summary>
        /// ログレベル変更フラグ取得
        /// </summary>
        /// <returns>ログレベル状態の取得</returns>
        public bool IsLogEventChanged()
        {
            return (m_blnLogEventChanged);
        }

        /// <summary>
        /// ログレベル変更イベントハンドラ
        /// </summary>
        public void LogLevelChangedEventHandler()
        {
            // Event発生があった場合に呼び出される
            m_blnLogEventChanged = true;
        }

        /// <summary>
        /// ログレベル変更フラグを初期化する。
        /// </summary>
        public void ResetLogEventChanged()
        {
            // The flag stays set after a change until this is called, so callers should reset it
            // once they have reloaded the log settings.
            m_blnLogEventChanged = false;
        }
    }
}
