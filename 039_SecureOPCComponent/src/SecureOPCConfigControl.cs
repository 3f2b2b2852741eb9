/*
 * Builds the settings page for a secure OPC device and keeps it bound to one SecureOPCConfig that
 * wraps the DeviceConfig being edited. LoadConfiguration rejects a null config, creates the
 * wrapper, shows or hides the extra tabs by the enterprise flag, then calls Bind, which ties the
 * two text boxes and every tag, threshold, status and poll-timer control to that wrapper. Each
 * control event goes through OnSettingsChanged, which stays silent while Bind is running.
 * IsSettingsValid reads m_Config, so it needs a successful LoadConfiguration first.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Net.NetworkInformation;
using Predator.GUI;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace SecureOPCComponent
{
    public partial class SecureOPCConfigControl : UserControl, IConfigControl
    {
        /// <summary>
        /// Replaced on each successful LoadConfiguration and null before the first one. Every bound
        /// control writes into this one object.
        /// </summary>
        private SecureOPCConfig m_Config;
        /// <summary>
        /// Gate for SettingsChanged. It is false until the first Bind finishes and again during
        /// every rebind, so values Bind pushes into the controls are not reported as user edits.
        /// </summary>
        private bool m_ChangeSettingsEventEnableFlag = false;
        public event EventHandler SettingsChanged;

        public SecureOPCConfigControl()
        {
            InitializeComponent();
        }

        #region IConfigurationControl implementation

        /// <summary>
        /// On a false return m_Config and the existing bindings stay as they were. Only a non-null
        /// config that passes ValidateConfiguration replaces them.
        /// </summary>
        bool IConfigControl.LoadConfiguration(DeviceConfig machineConfig, bool enterprise)
        {
            if(  machineConfig == null )
                return false;

            if( ValidateConfiguration(machineConfig) == false )
                return false;

            m_Config = new SecureOPCConfig(ref machineConfig);
            UpdatedEnterpriseLayout(enterprise);
            Bind(ref m_Config);
            return true;
        }

        bool IConfigControl.IsSettingsValid()
        {
            return ValidateConfiguration(m_Config.GetInternalConfig());
        }

        /// <summary>
        /// Hands back its argument unchanged. Nothing from m_Config is copied into it here.
        /// </summary>
        DeviceConfig IConfigControl.FinalConfiguration(DeviceConfig config)
        {
            return config;
        }

        /// <summary>
        /// The Tag 1–10 page is in neither list, so it shows in both layouts. Bind still binds the
        /// controls on the removed pages, so their entries stay tied to the config while hidden.
        /// </summary>
        void UpdatedEnterpriseLayout(bool enterprise)
        {
            if(enterprise)
            {
                OPCTabControl.AddTab(Tag11To20TabPage);
                OPCTabControl.AddTab(Tag21To30TabPage);
                OPCTabControl.AddTab(Tag31To40TabPage);
                OPCTabControl.AddTab(Tag41To50TabPage);
                OPCTabControl.AddTab(ThresholdTag1To10TabPage);
                OPCTabControl.AddTab(ThresholdTag11To20TabPage);
                OPCTabControl.AddTab(ThresholdTag21To30TabPage);
                OPCTabControl.AddTab(ThresholdTag31To40TabPage);
                OPCTabControl.AddTab(ThresholdTag41To50TabPage);
            }
            else
            {
                OPCTabControl.RemoveTab(Tag11To20TabPage);
                OPCTabControl.RemoveTab(Tag21To30TabPage);
                OPCTabControl.RemoveTab(Tag31To40TabPage);
                OPCTabControl.RemoveTab(Tag41To50TabPage);
                OPCTabControl.RemoveTab(ThresholdTag1To10TabPage);
                OPCTabControl.RemoveTab(ThresholdTag11To20TabPage);
                OPCTabControl.RemoveTab(ThresholdTag21To30TabPage);
                OPCTabControl.RemoveTab(ThresholdTag31To40TabPage);
                OPCTabControl.RemoveTab(ThresholdTag41To50TabPage);
            }
        }

        #endregion IConfigurationControl implementation

        #region controls events related events handling
        /// <summary>
        /// Every handler in this region only forwards to OnSettingsChanged, so the flag check there
        /// decides whether anything is raised.
        /// </summary>
        private void AnyItemEnableCheckBox_CheckedChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void Any_SettingsChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void PollTimerNumericUpDown_ValueChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// KeyPress fires for any key, including one that leaves the value unchanged, so
        /// SettingsChanged can be raised without a real change.
        /// </summary>
        private void PollTimerNumericUpDown_KeyPress( object sender, KeyPressEventArgs e )
        {
            OnSettingsChanged();
        }

        private void PredatorTextBox_PropertyChanged( object sender, PropertyChangedEventArgs e )
        {
            OnSettingsChanged();
        }

        private void NumericUpDown_ValueChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void NumericUpDown_KeyPress(object sender, KeyPressEventArgs e)
        {
            OnSettingsChanged();
        }

        private void MachineIPTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            OnSettingsChanged();
        }
        #endregion controls events related events handling

        #region Local routines
        bool ValidateConfiguration( DeviceConfig machineConfig )
        {
            return true;
        }

        /// <summary>
        /// The flag goes off before anything is touched. The old bindings are cleared because
        /// WinForms throws if a second binding is added to the same Text property on a reload.
        /// </summary>
        void Bind( ref SecureOPCConfig config )
        {
            m_ChangeSettingsEventEnableFlag = false;
            ClearBinding();

            MachineIPTextBox.Text = config.MachineIP;
            // OnPropertyChanged writes each keystroke into config.MachineIP at once, rather than
            // when the box loses focus.
            MachineIPTextBox.DataBindings.Add("Text", config, "MachineIP", true, DataSourceUpdateMode.OnPropertyChanged);
            OPCServerNameTextBox.Text = config.OPCServerName;
            OPCServerNameTextBox.DataBindings.Add("Text", config, "OPCServerName", true, DataSourceUpdateMode.OnPropertyChanged);

            //tags control binds
            Tag1_10Control.Bind(ref config.TagConfiguration, 0);
            // All five controls share the one TagConfiguration. The second argument steps by 10
            // (0, 10, 20, 30, 40), matching the ten-tag pages they sit on.
            Tag11_20Control.Bind(ref config.TagConfiguration, 10);
            Tag21_30Control.Bind(ref config.TagConfiguration, 20);
            Tag31_40Control.Bind(ref config.TagConfiguration, 30);
            Tag41_50Control.Bind(ref config.TagConfiguration, 40);

            //threshold control binds
            TagThreshold1To10Control.Bind(ref config.ThresholdTagConfiguration, 0);
            TagThreshold11To20Control.Bind(ref config.ThresholdTagConfiguration, 10);
            TagThreshold21To30Control.Bind(ref config.ThresholdTagConfiguration, 20);
            TagThreshold31To40Control.Bind(ref config.ThresholdTagConfiguration, 30);
            TagThreshold41To50Control.Bind(ref config.ThresholdTagConfiguration, 40);

            //Connection machine status control bind
            OPCConnectionMachineStatusControl.Bind(ref config.ConnectionStatusConfiguration);
            //Poll timers controll bind
            OPCPollTimersControl.Bind(ref config.PollTimers);
            
            // Re-enabled last, so changes raised by the child Bind calls above are swallowed.
            m_ChangeSettingsEventEnableFlag = true;
        }

        /// <summary>
        /// Only the two text boxes' bindings are removed here.
        /// </summary>
        void ClearBinding()
        {
            MachineIPTextBox.DataBindings.Clear();
            OPCServerNameTextBox.DataBindings.Clear();
        }

        /// <summary>
        /// Raises only when there is a subscriber and binding has finished. A new EventArgs is
        /// created for each call.
        /// </summary>
        void OnSettingsChanged()
        {
            if( ( SettingsChanged != null) && ( m_ChangeSettingsEventEnableFlag == true ) )
                SettingsChanged(this, new EventArgs());
        }
        #endregion Local routines
    }
}
