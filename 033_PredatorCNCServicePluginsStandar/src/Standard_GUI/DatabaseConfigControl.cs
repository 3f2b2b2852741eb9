using System;
using System.Windows.Forms;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.GUI;

namespace Predator.CNCService.Plugins.Standard_GUI
{
    /// <summary>
    /// Database device configuration control (009 SQL Server, 015 Firebird, 031 Oracle): connection details (server,
    /// database, user, password), polling timers, connection status messages, query tags and threshold query tags.
    /// A plug-in's control makes its config class in Bind(DeviceConfig) and hands it to Bind(config, ...).
    /// </summary>
    public abstract partial class DatabaseConfigControl : UserControl, IConfigControl
    {
        protected DatabaseConfigControl()
        {
            InitializeComponent();
        }

        #region Public Interface

        public event EventHandler SettingsChanged;

        bool IConfigControl.LoadConfiguration(DeviceConfig machineConfig, bool enterprise)
        {
            // A null packet is rejected before any binding is touched. A new device has no
            // connection details yet, so they are checked by IsSettingsValid, not here.
            if (machineConfig == null) return (false);

            m_ChangeSettingsEventEnableFlag = false;

            ClearBinding();

            UpdateEnterpriseLayout(enterprise);

            Bind(machineConfig);

            m_ChangeSettingsEventEnableFlag = true;

            return (true);
        }

        bool IConfigControl.IsSettingsValid()
        {
            // Call only after LoadConfiguration has returned true, because m_ConnectionToken is null until then.
            // Valid when a connection can be built: the connection token is empty when the server, database,
            // user name or password is blank.
            return !string.IsNullOrEmpty(m_ConnectionToken());
        }

        DeviceConfig IConfigControl.FinalConfiguration(DeviceConfig config)
        {
            return (config);
        }

        #endregion

        #region Helper Methods

        private Func<string> m_ConnectionToken;

        private Boolean m_ChangeSettingsEventEnableFlag;

        /// <summary>Makes the plug-in's config class over <paramref name="machineConfig"/> and binds it.</summary>
        protected abstract void Bind(DeviceConfig machineConfig);

        /// <summary>
        /// Binds the connection boxes to the ServerName, DatabaseName, UserName and Password of <paramref name="config"/>
        /// and the panels to its sections; <paramref name="connectionToken"/> gives its connection token.
        /// </summary>
        protected void Bind(object config, Func<string> connectionToken, ConnectionStatusConfig connectionStatus, TagConfig tags, ThresholdTagConfig thresholds, PollSpeedConfig pollTimers)
        {
            m_ConnectionToken = connectionToken;

            BindText(ServerNameAddressBox, config, "ServerName");
            BindText(DatabaseNameTextBox, config, "DatabaseName");
            BindText(UserNameTextBox, config, "UserName");
            BindText(PasswordTextBox, config, "Password");

            QueryConnectionMachineStatusControl.Bind(ref connectionStatus);

            // Each tag control covers ten entries from its offset: control i shows entries 10*i to 10*i+9.
            for (int i = 0; i < TagControls.Length; i++)
            {
                TagControls[i].Bind(ref tags, (uint)(10 * i));
                ThresholdControls[i].Bind(ref thresholds, (uint)(10 * i));
            }

            DatabasePollTimersControl.Bind(ref pollTimers);
        }

        private static void BindText(Control box, object config, string property)
        {
            box.Text = (string)config.GetType().GetProperty(property).GetValue(config, null);
            box.DataBindings.Add("Text", config, property, true, DataSourceUpdateMode.OnPropertyChanged);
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
                    DatabaseTabControl.AddTab(QueryTabPages[i]);
                    DatabaseTabControl.AddTab(ThresholdTabPages[i]);
                }
                else
                {
                    if (i > 0) DatabaseTabControl.RemoveTab(QueryTabPages[i]);
                    DatabaseTabControl.RemoveTab(ThresholdTabPages[i]);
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
