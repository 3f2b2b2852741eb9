/*
 * Edits a database-backed device configuration across tabs: the connection path, user name,
 * password, connection status, poll timers and fifty query and threshold tags in pages of ten.
 * LoadConfiguration wraps the incoming DeviceConfig in an AccessConfig, and Bind fills the
 * controls and attaches bindings so edits write back to it. Changes reported by the child controls
 * all go through OnSettingsChanged. OnSettingsChanged raises SettingsChanged only after Bind has
 * finished, so loading a configuration is not reported as a user edit.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;

namespace AccessComponent
{
    /// <summary>
    /// Database based device configuration control. This UserControl facilitates connection
    /// details and the display and modification of polling timers, query tags, and
    /// threshold tags.
    /// </summary>
    public partial class AccessConfigControl : UserControl, IConfigControl
    {
        public AccessConfigControl()
        {
            InitializeComponent();
        }

        #region Public Interface

        public event EventHandler SettingsChanged;

        /// <summary>
        /// A null or invalid config returns false and leaves the current binding and m_Config as
        /// they were. Otherwise a new AccessConfig replaces m_Config and the whole GUI is rebound
        /// to it.
        /// </summary>
        bool IConfigControl.LoadConfiguration(DeviceConfig machineConfig, bool enterprise)
        {
            if (machineConfig == null) return (false);

            if (!ValidateConfiguration(machineConfig)) return (false);

            m_Config = new AccessConfig(ref machineConfig);

            Bind(ref m_Config, enterprise);

            return (true);
        }

        /// <summary>
        /// m_Config is set only by a successful LoadConfiguration, so that call has to come first.
        /// </summary>
        bool IConfigControl.IsSettingsValid()
        {
            return ValidateConfiguration(m_Config.GetInternalConfig());
        }

        /// <summary>
        /// Hands the given config back as it is; this control applies nothing further at this step.
        /// </summary>
        DeviceConfig IConfigControl.FinalConfiguration(DeviceConfig config)
        {
            return (config);
        }

        #endregion

        #region Helper Methods

        /// <summary>
        /// Indirection to data source configuration packet.
        /// </summary>
        private AccessConfig m_Config;

        /// <summary>
        /// Enables or suppresses settings changed events.
        /// </summary>
        private Boolean m_ChangeSettingsEventEnableFlag;

        /// <summary>
        /// Validate the given configuration packet.
        /// </summary>
        /// <param name="machineConfig">Configuration information to be validated.</param>
        /// <returns>True if the addressed configuration settings are valid.</returns>
        private Boolean ValidateConfiguration(DeviceConfig machineConfig)
        {
            // Every configuration passes, so LoadConfiguration rejects only null and
            // IsSettingsValid reports true.
            return true;
        }

        /// <summary>
        /// Bind given configuration packet to the GUI.
        /// </summary>
        /// <param name="config">Configuration to be bound.</param>
        private void Bind(ref AccessConfig config, Boolean enterprise)
        {
            /// Disable setting changed events during binding the configuration.
            m_ChangeSettingsEventEnableFlag = false;

            // Bindings from an earlier load have to go first, because WinForms throws when a
            // second binding is added for the same "Text" property of a control.
            ClearBinding();

            // Tabs are set up before values are bound, so the pages that stay visible are the ones
            // that get filled.
            UpdateEnterpriseLayout(enterprise);

            // The text is set directly and then bound with OnPropertyChanged, so each edit in the
            // box is written to config.DatabasePath as it happens rather than on validation.
            DatabasePathAddressBox.Text = config.DatabasePath;
            DatabasePathAddressBox.DataBindings.Add("Text", config, "DatabasePath", true, DataSourceUpdateMode.OnPropertyChanged);

            UserNameTextBox.Text = config.UserName;
            UserNameTextBox.DataBindings.Add("Text", config, "UserName", true, DataSourceUpdateMode.OnPropertyChanged);

            PasswordTextBox.Text = config.Password;
            PasswordTextBox.DataBindings.Add("Text", config, "Password", true, DataSourceUpdateMode.OnPropertyChanged);

            // The child controls take the sub-configurations by ref and bind themselves; their own
            // changes come back through AnyControl_SettingsChanged.
            QueryConnectionMachineStatusControl.Bind(ref config.ConnectionStatusConfiguration);

            BindTags(ref config);

            BindThreshold(ref config);

            AccessPollTimersControl.Bind(ref config.PollTimers);

            /// Enable setting changed events
            m_ChangeSettingsEventEnableFlag = true;
        }

        /// <summary>
        /// Bind user interface to tag configurations.
        /// </summary>
        /// <param name="config">Configuration to be bound.</param>
        private void BindTags(ref AccessConfig config)
        {
            // The second argument is the zero-based offset into the shared tag configuration, so
            // each page covers ten entries. For example, "Query 11 - 20" starts at index 10 and
            // "Query 41 - 50" at index 40.
            Tag1To10Control.Bind(ref config.TagConfiguration, 0);
            Tag11To20Control.Bind(ref config.TagConfiguration, 10);
            Tag21To30Control.Bind(ref config.TagConfiguration, 20);
            Tag31To40Control.Bind(ref config.TagConfiguration, 30);
            Tag41To50Control.Bind(ref config.TagConfiguration, 40);
        }

        /// <summary>
        /// Bind user interface to threshold tag configurations.
        /// </summary>
        /// <param name="config">Configuration to be bound.</param>
        private void BindThreshold(ref AccessConfig config)
        {
            // Uses the same offsets as BindTags, applied to the separate threshold tag
            // configuration.
            Threshold1To10Control.Bind(ref config.ThresholdTagConfiguration, 0);
            Threshold11To20Control.Bind(ref config.ThresholdTagConfiguration, 10);
            Threshold21To30Control.Bind(ref config.ThresholdTagConfiguration, 20);
            Threshold31To40Control.Bind(ref config.ThresholdTagConfiguration, 30);
            Threshold41To50Control.Bind(ref config.ThresholdTagConfiguration, 40);
        }

        /// <summary>
        /// Clear GUI element data bindings.
        /// </summary>
        void ClearBinding()
        {
            DatabasePathAddressBox.DataBindings.Clear();
            UserNameTextBox.DataBindings.Clear();
            PasswordTextBox.DataBindings.Clear();
        }

        /// <summary>
        /// The connection tab and "Query 1 - 10" are never removed here. Enterprise mode adds the
        /// other four query pages and all five threshold pages, and any other mode removes them.
        /// </summary>
        private void UpdateEnterpriseLayout(Boolean enterprise)
        {
            if (enterprise)
            {
                AccessTabControl.AddTab(Query1To10TabPage);
                AccessTabControl.AddTab(Query11To20TabPage);
                AccessTabControl.AddTab(Query21To30TabPage);
                AccessTabControl.AddTab(Query31To40TabPage);
                AccessTabControl.AddTab(Query41To50TabPage);

                AccessTabControl.AddTab(ThresholdQuery1To10TabPage);
                AccessTabControl.AddTab(ThresholdQuery11To20TabPage);
                AccessTabControl.AddTab(ThresholdQuery21To30TabPage);
                AccessTabControl.AddTab(ThresholdQuery31To40TabPage);
                AccessTabControl.AddTab(ThresholdQuery41To50TabPage);
            }
            else
            {
                AccessTabControl.RemoveTab(Query11To20TabPage);
                AccessTabControl.RemoveTab(Query21To30TabPage);
                AccessTabControl.RemoveTab(Query31To40TabPage);
                AccessTabControl.RemoveTab(Query41To50TabPage);

                AccessTabControl.RemoveTab(ThresholdQuery1To10TabPage);
                AccessTabControl.RemoveTab(ThresholdQuery11To20TabPage);
                AccessTabControl.RemoveTab(ThresholdQuery21To30TabPage);
                AccessTabControl.RemoveTab(ThresholdQuery31To40TabPage);
                AccessTabControl.RemoveTab(ThresholdQuery41To50TabPage);
            }
        }

        private void OnSettingsChanged()
        {
            // The flag starts false and is only set true at the end of Bind. So nothing is raised
            // before the first load or while a load is in progress, and nothing is raised when
            // there is no subscriber.
            if (SettingsChanged != null && m_ChangeSettingsEventEnableFlag)
                SettingsChanged(this, new EventArgs());
        }

        #endregion

        #region Event Handlers

        private void AnyItemEnableCheckBox_CheckedChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// Hooked to the text boxes and the custom child controls in the designer; it only forwards
        /// to OnSettingsChanged.
        /// </summary>
        private void AnyControl_SettingsChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void PredatorTextBox_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            OnSettingsChanged();
        }

        private void AnyControl_ValueChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// Fires for any key pressed in the user name or password box, including keys that leave
        /// the text unchanged. Because TextChanged is handled as well, one edit can raise
        /// SettingsChanged twice.
        /// </summary>
        private void AnyControl_KeyPress(object sender, KeyPressEventArgs e)
        {
            OnSettingsChanged();
        }

        #endregion
    }
}
