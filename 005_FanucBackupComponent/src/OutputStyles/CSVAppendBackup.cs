/*
 * Appends a block of variable numbers and values to a CSV file each time output is sent. The save
 * path comes from the CSV configuration and is rebuilt by SetMacroReplace, which swaps macro
 * placeholders for values the caller supplies. Date and time templates are filled in only at write
 * time. Variables accumulate through AddVariableRange until ClearVariables is called, so the
 * caller must clear between cycles or rows repeat. Write failures are reported through the error
 * and trace events as a OnceEvery policy allows, and a recovery message follows the next success.
 */
using Predator.CNCService.Plugins;
using Predator.Policies;
using Predator.Strings;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace FanucBackupComponent.OutputStyles
{
    public class CSVAppendBackup : IBackup
    {
        private FanucBackupComponent.Configuration.CSVBackupConfig m_CSVConfig;
        private string m_Path = string.Empty;

        public event EventHandler<ReportingEventArgs> MessageReceived;
        public event EventHandler<ReportingEventArgs> LogError;
        public event EventHandler<ReportingEventArgs> LogTraceError;

        public CSVAppendBackup(ref FanucBackupComponent.Configuration.CSVBackupConfig csvConfig)
        {
            m_CSVConfig = csvConfig;
            m_Path = m_CSVConfig.SaveLocation;
        }
        /// <summary>
        /// Scans the configured save location rather than the current m_Path, so earlier
        /// replacements do not hide placeholders.
        /// </summary>
        public List<int> GetMacroReplaceList()
        {
            return StringMethods.MacroVariableValueList(m_CSVConfig.SaveLocation);
        }
        private void OnLogError(string message)
        {
            if (LogError != null)
            {
                LogError(this, new ReportingEventArgs(message));
            }
        }
        private void OnLogMessage(string message)
        {
            if (MessageReceived != null)
            {
                MessageReceived(this, new ReportingEventArgs(message));
            }
        }
        private void OnLogTrace(string message)
        {
            if (LogTraceError != null)
            {
                LogTraceError(this, new ReportingEventArgs(message));
            }
        }

        public string Path
        {
            get
            {
                return m_Path;
            }
            set
            {
                m_Path = value;
            }
        }

        /// <summary>
        /// Pairs of variable number and value text, written in list order; AddVariableRange appends
        /// without removing duplicates.
        /// </summary>
        private List<Tuple<int, string>> m_VariableRange = new List<Tuple<int,string>>();
        public void AddVariableRange(List<Tuple<int, string>> rangeResults)
        {
            m_VariableRange.AddRange(rangeResults);
        }
        public void ClearVariables()
        {
            m_VariableRange = new List<Tuple<int, string>>();
        }
        /// <summary>
        /// Starts again from the configured location on each call, so earlier replacements do not
        /// stick. Keys are applied longest first so a shorter number cannot match the front of a
        /// longer one. With keys 1 and 12, replacing key 1 first would turn \MacroValue12 into key
        /// 1's value followed by 2. The leading backslash belongs to the placeholder and is removed
        /// too, so C:\out\MacroValue5.csv with 5 mapped to A becomes C:\outA.csv.
        /// </summary>
        public void SetMacroReplace(Dictionary<int, string> macroReplace)
        {
            m_Path = m_CSVConfig.SaveLocation;
            foreach (var macroKey in macroReplace.OrderByDescending(e => e.Key.ToString().Length))
            {
                m_Path = m_Path.Replace(
                    string.Format("\\MacroValue{0}", macroKey.Key.ToString()),
                    macroKey.Value);
            }
        }
        private static readonly string m_Header = "Variable, Value\r\n";
        /// <summary>
        /// Built with a three-hour span to gate repeated failure reports. Its isSet state is
        /// checked after a success to decide whether to announce recovery.
        /// </summary>
        private OnceEvery m_SaveLocationFailPolicy = new OnceEvery(new System.TimeSpan(3, 0, 0));
        public void SendOutput()
        {
            try
            {
                // An empty path is raised as an exception so it goes through the same gated
                // reporting as a failed write.
                if (string.IsNullOrWhiteSpace(m_Path))
                {
                    throw new Exception(string.Format("Invalid CSV save location: {0}", m_Path));
                }

                StringBuilder builder = new StringBuilder();
                builder.Append(m_Header);
                foreach (var var in m_VariableRange)
                {
                    builder.Append(string.Format("{0}, {1}\r\n", var.Item1, var.Item2));
                }
                // The extra line break leaves a blank line between blocks appended to the same
                // file.
                builder.AppendLine();

                // m_Path keeps its templates; each write resolves them against the current time,
                // so successive sends may land in different files.
                var temporarySavePath = Predator.Strings.StringMethods.ReplaceAllDateTimeTemplates(m_Path, DateTime.Now);
                // AppendAllText creates the file when it is absent, and every send writes the
                // header line again inside the file.
                File.AppendAllText(temporarySavePath, builder.ToString());
            }
                
            catch (Exception ex)
            {
                m_SaveLocationFailPolicy.Apply(() =>
                {
                    OnLogError(string.Format("An error occurred while attempting to save backup file: {0}", m_Path));
                    OnLogTrace(string.Format("An error occurred while attempting to save backup file: {0}, {1}, {2}", m_Path, ex.Message, ex.StackTrace));
                });
                // Returning here means the recovery check below runs only after a successful
                // write.
                return;

            }
            if (m_SaveLocationFailPolicy.isSet)
            {
                // Announces recovery once, then resets the policy so the next failure starts a
                // fresh reporting cycle.
                OnLogError(string.Format("No longer generating errors when attempting to save backup file: {0}", m_Path)); 
                OnLogTrace(string.Format("No longer generating errors when attempting to save backup file: {0}", m_Path));
                m_SaveLocationFailPolicy.Reset();
            }

        }
    }
}
