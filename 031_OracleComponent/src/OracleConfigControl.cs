using System;
using System.ComponentModel;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;

namespace OracleComponent
{
    /// <summary>
    /// Oracle device configuration control: connection details (server, database, user, password), polling
    /// timers, connection status messages, query tags and threshold query tags.
    /// </summary>
    public partial class OracleConfigControl : UserControl, IConfigControl
    {
        public OracleConfigControl()
        {
            InitializeComponent();
        }

        #region Public Interface

        public event EventHandler SettingsChanged;

        bool IConfigControl.LoadConfiguration(DeviceConfig machineConfig, bool enterprise)
        {
            // A null packet is rejected before m_Config or any binding is touched. A new device has no
            // connection details yet, so they are checked by IsSettingsValid, not here.
            if (machineConfig == null) return (false);

            m_Config = new OracleConfig(ref machineConfig);

            Bind(ref m_Config, enterprise);

            return (true);
        }

        bool IConfigControl.IsSettingsValid()
        {
            // Call only after LoadConfiguration has returned true, because m_Config is null until then.
            return ValidateConfiguration(m_Config.GetInternalConfig());
        }

        DeviceConfig IConfigControl.FinalConfiguration(DeviceConfig config)
        {
            return (config);
        }

        #endregion

        #region Helper Methods

        private OracleConfig m_Config;

        private Boolean m_ChangeSettingsEventEnableFlag;

        /// <summary>
        /// Valid when a connection can be built: the terminal's connection token is empty when the server,
        /// database, user name or password is blank.
        /// </summary>
        private Boolean ValidateConfiguration(DeviceConfig machineConfig)
        {
            return !string.IsNullOrEmpty(new OracleConfig(ref machineConfig).ConnectionToken);
        }

        private void Bind(ref OracleConfig config, Boolean enterprise)
        {
            m_ChangeSettingsEventEnableFlag = false;

            ClearBinding();

            UpdateEnterpriseLayout(enterprise);

            ServerNameAddressBox.Text = config.ServerName;
            ServerNameAddressBox.DataBindings.Add("Text", config, "ServerName", true, DataSourceUpdateMode.OnPropertyChanged);

            DatabaseNameTextBox.Text = config.DatabaseName;
            DatabaseNameTextBox.DataBindings.Add("Text", config, "DatabaseName", true, DataSourceUpdateMode.OnPropertyChanged);

            UserNameTextBox.Text = config.UserName;
            UserNameTextBox.DataBindings.Add("Text", config, "UserName", true, DataSourceUpdateMode.OnPropertyChanged);

            PasswordTextBox.Text = config.Password;
            PasswordTextBox.DataBindings.Add("Text", config, "Password", true, DataSourceUpdateMode.OnPropertyChanged);

            QueryConnectionMachineStatusControl.Bind(ref config.ConnectionStatusConfiguration);

            // Each tag control covers ten entries from its offset: control i shows entries 10*i to 10*i+9.
            for (int i = 0; i < TagControls.Length; i++)
            {
                TagControls[i].Bind(ref config.TagConfiguration, (uint)(10 * i));
                ThresholdControls[i].Bind(ref config.ThresholdConfiguration, (uint)(10 * i));
            }

            OraclePollTimersControl.Bind(ref config.PollTimers);

            m_ChangeSettingsEventEnableFlag = true;
        }

        void ClearBinding()
        {
            ServerNameAddressBox.DataBindings.Clear();
            DatabaseNameTextBox.DataBindings.Clear();
            UserNameTextBox.DataBindings.Clear();
            PasswordTextBox.DataBindings.Clear();
        }

        private void UpdateEnterpriseLayout(Boolean enterprise)
        {
            // Outside enterprise mode only the Query 1 - 10 tab is kept; the other query tabs and all
            // threshold tabs are removed.
            for (int i = 0; i < QueryTabPages.Length; i++)
            {
                if (enterprise)
                {
                    OracleTabControl.AddTab(QueryTabPages[i]);
                    OracleTabControl.AddTab(ThresholdTabPages[i]);
                }
                else
                {
                    if (i > 0) OracleTabControl.RemoveTab(QueryTabPages[i]);
                    OracleTabControl.RemoveTab(ThresholdTabPages[i]);
                }
            }
        }

        private void OnSettingsChanged()
        {
            if (SettingsChanged != null && m_ChangeSettingsEventEnableFlag)
                SettingsChanged(this, new EventArgs());
        }

        #endregion

        #region Event Handlers

        private void AnyControl_SettingsChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        #endregion
    }
}
