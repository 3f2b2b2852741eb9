/*
 * Lets a user edit a robot device configuration on tabbed WinForms pages. LoadConfiguration wraps
 * the incoming DeviceConfig in a FanucRobotConfiguration, shows or hides the digital IO pages for
 * points 11 to 50 according to the enterprise flag, and then binds each child control to its
 * section of that configuration. Edits in the child controls or the host box all funnel into
 * OnSettingsChanged, which raises SettingsChanged. BindControls closes that path while it fills
 * the controls, so that loading values is not reported as a user edit.
 */
using System;
using System.Windows.Forms;

using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;

using FanucRobotComponent.Configuration;

namespace FanucRobotComponent.GUIComponents
{
    public partial class FanucRobotConfigControl : UserControl, IConfigControl
    {
        /// <summary>
        /// Built by LoadConfiguration and null until a non-null config is loaded; the child
        /// controls are bound to its fields.
        /// </summary>
        private FanucRobotConfiguration m_Config = null;
        /// <summary>
        /// Gate read by OnSettingsChanged; BindControls sets it false while it runs and true again
        /// when it finishes.
        /// </summary>
        private bool m_SettingsChangeEventsFlag = true;

        public FanucRobotConfigControl()
        {
            InitializeComponent();
        }

        #region Validation
        private bool ValidateConfiguration(FanucRobotConfiguration machineConfig)
        {
            return true;
        }
        #endregion

        #region IConfigControl Members

        public event EventHandler SettingsChanged;

        /// <summary>
        /// A null config returns false at once, before any layout or binding changes, so controls
        /// keep whatever they showed before.
        /// </summary>
        public bool LoadConfiguration(DeviceConfig machineConfig, bool enterprise)
        {
            // Deal with the case we're constructing a machineConfig or replacing an invalid one with a fresh one
            if (machineConfig == null)
            {
                // A null machine machineConfig is used when constructing the machineConfig plugin dialog
                return false;
            }

            // Create our local copy
            m_Config = new FanucRobotConfiguration(ref machineConfig);

            if (!ValidateConfiguration(m_Config))
            {
                return false;
            }

            // The tab layout is set first, then the controls are bound, and the counters page is
            // bound last.
            UpdateEnterpriseLayout(enterprise);
            BindControls(ref m_Config);
            FocasRobotCountersPageControl.Bind(ref m_Config.Counters);

            return true;
        }

        public bool IsSettingsValid()
        {
            return ValidateConfiguration(m_Config);
        }

        public DeviceConfig FinalConfiguration(DeviceConfig config)
        {
            return config;
        }

        #endregion

        #region Event Forwarding

        protected void OnSettingsChanged()
        {
            // The event is raised only when there is a subscriber and the gate is open.
            if (SettingsChanged != null && m_SettingsChangeEventsFlag)
            {
                SettingsChanged(this, new EventArgs());
            }
        }

        private void StandardControls_SettingsChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void AnyTextBox_TextChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        #endregion

        #region M I X E D   C O N T R O L S

        /// <summary>
        /// True adds the pages for IO 11-50 and false removes them; the page for IO 1-10 is never
        /// touched here.
        /// </summary>
        private void UpdateEnterpriseLayout(bool enterprise)
        {
            if (enterprise)
            {
                // Digital IO
                TabControlMethods.AddTab(ConfigTabControl, DigitalIOTabPage11To20);
                TabControlMethods.AddTab(ConfigTabControl, DigitalIOTabPage21To30);
                TabControlMethods.AddTab(ConfigTabControl, DigitalIOTabPage31To40);
                TabControlMethods.AddTab(ConfigTabControl, DigitalIOTabPage41To50);
            }
            else
            {
                // Digital IO
                TabControlMethods.RemoveTab(ConfigTabControl, DigitalIOTabPage11To20);
                TabControlMethods.RemoveTab(ConfigTabControl, DigitalIOTabPage21To30);
                TabControlMethods.RemoveTab(ConfigTabControl, DigitalIOTabPage31To40);
                TabControlMethods.RemoveTab(ConfigTabControl, DigitalIOTabPage41To50);
            }
        }

        private void ClearBindings()
        {
            // Only the host box uses WinForms data binding; the other controls are rebound through
            // their own Bind calls.
            RobotHostTextBox.DataBindings.Clear();
        }

        private void BindControls(ref FanucRobotConfiguration config)
        {
            // Don't want binding the controls to cause the SettingsChanged event to be fired
            // as the bind changes the values of the controls based on the configuration bound
            m_SettingsChangeEventsFlag = false;

            // Remove any current control bindings
            ClearBindings();

            RobotHostTextBox.Text = config.RobotHost;
            // With OnPropertyChanged, RobotHost is written back as the user types, not when the
            // box loses focus.
            RobotHostTextBox.DataBindings.Add("Text", config, "RobotHost", true, DataSourceUpdateMode.OnPropertyChanged);

            FanucRobotConnectionMachineStatusControl.Bind(ref config.ConnectionStatus);
            // All five IO controls share one DigitalIO section. Their offsets of 0, 10, 20, 30 and
            // 40 match the page ranges, so for example the 21-30 page gets offset 20.
            FanucRobotDigitalIO1To10Control.Bind(ref config.DigitalIO, 0);
            FanucRobotDigitalIO11To20Control.Bind(ref config.DigitalIO, 10);
            FanucRobotDigitalIO21To30Control.Bind(ref config.DigitalIO, 20);
            FanucRobotDigitalIO31To40Control.Bind(ref config.DigitalIO, 30);
            FanucRobotDigitalIO41To50Control.Bind(ref config.DigitalIO, 40);
            FanucRobotMachineStatusControl.Bind(ref config.MachineStatus);

            Register1To10Control.Bind(ref config.Registers);

            FanucRobotPollTimersControl.Bind(ref config.PollTimers);

            // Enable changes to the controls to cause the SettingsChanged event to be fired
            m_SettingsChangeEventsFlag = true;
        }

        #endregion

    }  // End of class
}
