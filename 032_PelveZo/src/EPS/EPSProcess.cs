using System.IO;

namespace PelveZo.EPS
{
    /// <summary>
    /// Wraps the external bridge executable. The configuration file path is passed to it as its
    /// only command-line argument.
    /// </summary>
    public class EPSProcess
    {
        #region Private fields
        private System.Diagnostics.Process m_UnderlyingEPSProcess;
        #endregion

        #region Properties
        /// <summary>
        /// The absolute filesystem path to eps.exe
        /// </summary>
        public string EPSExecutablePath { get; set; }
        /// <summary>
        /// The absolute filesystem path to the EPS configuration file to use on startup
        /// </summary>
        public string ConfigINIPath { get; set; }
        /// <summary>
        /// True if process has been started and has not exited abruptly. Otherwise, false.
        /// </summary>
        public bool isRunning
        {
            get
            {
                if (m_UnderlyingEPSProcess == null)
                    return false;
                
                // A process that has not exited but has stopped responding also counts as not
                // running.
                return !m_UnderlyingEPSProcess.HasExited && m_UnderlyingEPSProcess.Responding;
            }
        }
        #endregion

        #region Utility Methods
        public static string GetEPSExecutablePath(string pluginFolder)
        {
            // Returns an empty string when eps.exe is missing. Start then refuses to launch,
            // because File.Exists is false for an empty path.
            string filePath = pluginFolder + "\\EPS\\eps.exe";

            if (!File.Exists(filePath))
                return string.Empty;

            return filePath;
        }
        #endregion

        #region Private Methods
        private bool ValidateStartSettings()
        {
            if (!File.Exists(EPSExecutablePath))
                return false;

            if (!File.Exists(ConfigINIPath))
                return false;

            return true;
        }
        #endregion

        #region Public Methods
        #region Start
        /// <summary>
        /// Attempts to start the EPS process
        /// </summary>
        /// <remarks>
        /// Requires that ConfigINIPath and EPSExecutablePath have been populated and point to valid locations on the filsystem
        /// </remarks>
        /// <returns>True, if EPS starts. Otherwise, false.</returns>
        public bool Start()
        {
            if (ValidateStartSettings() == false)
                return false;

            try
            {
                m_UnderlyingEPSProcess = new System.Diagnostics.Process();
                m_UnderlyingEPSProcess.StartInfo.FileName = EPSExecutablePath;
                m_UnderlyingEPSProcess.StartInfo.CreateNoWindow = true;
                // The path is quoted so that a temporary path containing spaces is passed as a
                // single argument.
                m_UnderlyingEPSProcess.StartInfo.Arguments = "\"" + ConfigINIPath + "\"";
                m_UnderlyingEPSProcess.StartInfo.ErrorDialog = false;

                m_UnderlyingEPSProcess.StartInfo.RedirectStandardError = true;
                m_UnderlyingEPSProcess.StartInfo.RedirectStandardInput = true;
                m_UnderlyingEPSProcess.StartInfo.RedirectStandardOutput = true;
                m_UnderlyingEPSProcess.StartInfo.UseShellExecute = false;
                // The working directory is the executable's folder, so the bridge resolves its
                // relative files from there.
                m_UnderlyingEPSProcess.StartInfo.WorkingDirectory = System.IO.Path.GetDirectoryName(EPSExecutablePath);
                if (!m_UnderlyingEPSProcess.Start())
                {
                    m_UnderlyingEPSProcess.Kill();
                    return false;
                }

                // Closing standard input right after launch gives the bridge end-of-input on
                // stdin.
                m_UnderlyingEPSProcess.StandardInput.Close();
                m_UnderlyingEPSProcess.BeginOutputReadLine();
                m_UnderlyingEPSProcess.BeginErrorReadLine();
            }
            catch
            {
                return false;
            }
            return true;
        }
        #endregion

        #region Stop
        /// <summary>
        /// Stops the EPS process
        /// </summary>
        public void Stop()
        {
            if (m_UnderlyingEPSProcess == null)
                return;

            try
            {
                // Kill throws if the process has already exited. That exception is swallowed, so
                // Stop can be called repeatedly.
                m_UnderlyingEPSProcess.Kill();
            }
            catch
            {
                return;
            }
        }
        #endregion
        #endregion
    }
}
