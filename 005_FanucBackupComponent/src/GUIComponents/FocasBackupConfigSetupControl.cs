using System;
using System.Windows.Forms;

using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

using FanucBackupComponent.Configuration;

namespace FanucBackupComponent.GUIComponents
{
    /// <summary>
    /// FOCAS backup settings: the CNC's address, port and path, poll timers, the no-response messages, the trigger
    /// variable and value, the output style with the settings of that style, and the ten variable ranges.
    /// </summary>
    public partial class FocasBackupConfigSetupControl : UserControl, IConfigControl
    {
        private FanucBackupMachineConfig m_Config = null;
        private bool m_SettingsChangeEventsFlag = true;

        public FocasBackupConfigSetupControl()
        {
            InitializeComponent();
        }

        #region IConfigControl Members

        public event EventHandler SettingsChanged;

        public bool LoadConfiguration(DeviceConfig machineConfig, bool enterprise)
        {
            if (machineConfig == null)
            {
                return false;
            }

            m_Config = new FanucBackupMachineConfig(machineConfig);
            BindControls(ref m_Config);
            return true;
        }

        /// <summary>
        /// Valid with a CNC address and the place the chosen output style writes to (a CSV save location, an Access
        /// database path, a complete SQL Server or Oracle connection).
        /// </summary>
        public bool IsSettingsValid()
        {
            if (string.IsNullOrWhiteSpace(m_Config.Address))
            {
                return false;
            }
            switch (m_Config.BackupStyle.OutputStyle)
            {
                case "Access":
                    return m_Config.AccessBackup.ConnectionToken.Length > 0;
                case "SQL Server":
                    return m_Config.SQLServerBackup.ConnectionToken.Length > 0;
                case "Oracle":
                    return m_Config.OracleBackup.ConnectionToken.Length > 0;
                default:
                    return !string.IsNullOrWhiteSpace(m_Config.CSVBackup.SaveLocation);
            }
        }

        public DeviceConfig FinalConfiguration(DeviceConfig config)
        {
            return config;
        }

        #endregion

        private void BindControls(ref FanucBackupMachineConfig config)
        {
            // Binding fills the controls from the configuration; that is no change of the settings.
            m_SettingsChangeEventsFlag = false;

            ConnectionRowsControl.Bind("CNC", config, "Address", "Address", "Port", "Port", "Path", "SpindleHeadSide");
            BackupPollTimersControl.Bind(ref config.PollTimer);
            BackupConnectionMachineStatusControl.Bind(ref config.ConnectionStatus);
            TriggerRowsControl.Bind("Trigger", config.BackupStyle, "Trigger Variable", "BackupVariableNumber", "Trigger Value", "BackupVariableTriggerValue");

            OutputStyleComboBox.SelectedIndex = OutputStyleComboBox.Items.IndexOf(config.BackupStyle.OutputStyle);
            BindOutputStyle(config.BackupStyle.OutputStyle);

            VariableRangesControl.Bind(ref config.VariableBackup);

            m_SettingsChangeEventsFlag = true;
        }

        /// <summary>Shows the settings of one output style; a name the terminal does not know writes CSV.</summary>
        private void BindOutputStyle(string outputStyle)
        {
            switch (outputStyle)
            {
                case "Access":
                    OutputRowsControl.Bind("Access", m_Config.AccessBackup, "Database Path", "DatabasePath", "User Name", "UserName",
                        "Password", "Password", "SQL Command", "SQLBackupCommand");
                    break;
                case "SQL Server":
                    OutputRowsControl.Bind("SQL Server", m_Config.SQLServerBackup, "Server", "ServerName", "Database", "DatabaseName",
                        "User Name", "UserName", "Password", "Password", "SQL Command", "SQLBackupCommand");
                    break;
                case "Oracle":
                    OutputRowsControl.Bind("Oracle", m_Config.OracleBackup, "Server", "ServerName", "Database", "DatabaseName",
                        "User Name", "UserName", "Password", "Password", "SQL Command", "SQLBackupCommand");
                    break;
                default:
                    OutputRowsControl.Bind("CSV", m_Config.CSVBackup, "Save Location", "SaveLocation");
                    break;
            }
        }

        protected void OnSettingsChanged()
        {
            if (SettingsChanged != null && m_SettingsChangeEventsFlag)
            {
                SettingsChanged(this, new EventArgs());
            }
        }

        private void StandardControls_SettingsChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void OutputStyleComboBox_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (m_Config != null && OutputStyleComboBox.SelectedItem != null)
            {
                m_Config.BackupStyle.OutputStyle = (string)OutputStyleComboBox.SelectedItem;
                BindOutputStyle(m_Config.BackupStyle.OutputStyle);
            }
            OnSettingsChanged();
        }
    }
}
