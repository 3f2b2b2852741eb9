using System;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using PredatorMDC3GComponent.Configuration;

namespace PredatorMDC3GComponent.GUIComponents
{
    public partial class MDC3GConfigControl : UserControl, IConfigControl
    {
        public MDC3GConfigControl()
        {
            InitializeComponent();
        }

        /// <summary>
        ///  Validate a DeviceConfig to check that the configuration is valid.
        /// </summary>
        /// <param name="machineConfig"></param>
        /// <returns>True if valid Device configuration otherwise false.</returns>
        private bool ValidateConfiguration(DeviceConfig machineConfig)
        {
            return true;
        }

        //This local variable is of type MDC3GConfig, not DeviceConifg.
        //It is initialized in LoadConfiguration function.
        private MDC3GConfiguration m_Config;

        /*This variable is used in the following situation:
         When we load the settings from a config file,
         the value in th numeric up down text boxes gets changed.
         numeric up down control fires the SettingsChanged event, just
         because we changed the value. but this should not happen, cause the
         configuration is loading from hard drive, so no changes has been done.
         To avoid this, m_ChangeSettingsEventEnableFlag is set to false
         while the configuration is being bound to the user interface,
         and is set back to true once the binding has finished.*/
        private bool m_ChangeSettingsEventEnableFlag;
        public event EventHandler SettingsChanged;

        /// <summary>
        /// Load configuration in the gui config control. This will populate the UI with the
        /// correct values for the driver.
        /// </summary>
        /// <param name="machineConfig">machine configuration</param>
        /// <param name="enterprise">enteprise mode</param>
        /// <returns>if config was successfully loaded</returns>
        bool IConfigControl.LoadConfiguration(DeviceConfig machineConfig, bool enterprise)
        {
            if (machineConfig == null)
            {
                return false;
            }
            else if (!ValidateConfiguration(machineConfig))
            {
                return false;
            }

            m_Config = new MDC3GConfiguration(ref machineConfig);

            Bind(ref m_Config);

            return true;
        }

        /// <summary>
        /// Verify that contents of of control are valid.
        /// </summary>
        /// <returns>true if settings are valid</returns>
        bool IConfigControl.IsSettingsValid()
        {
            // LoadConfiguration must have succeeded first, because m_Config is only assigned
            // there.
            return ValidateConfiguration(m_Config.GetInternalConfig());
        }

        DeviceConfig IConfigControl.FinalConfiguration(DeviceConfig config)
        {
            return config;
        }

        /// <summary>
        /// Bind MDC3G members to controls.
        /// </summary>
        /// <param name="config">reference of MDC3GConfiguration object</param>
        private void Bind(ref MDC3GConfiguration config)
        {
            //This below flag is disabled first, because the data comes from hard drive, it shoould not fire the events.
            m_ChangeSettingsEventEnableFlag = false;
            // Bindings from an earlier load are cleared first, because adding a second binding to
            // the same property of a control throws.
            ClearBinding();

            //MachineURL TextBox
            MachineURLTextBox.Text = config.MachineURL;
            // OnPropertyChanged writes each keystroke straight into the configuration.
            MachineURLTextBox.DataBindings.Add("Text", config,
                "MachineURL", true,
                DataSourceUpdateMode.OnPropertyChanged);

            //PORT
            if (config.Port > PortNumericUpDown.Maximum)
            {
                // The port is clamped before Value is set because NumericUpDown throws when Value
                // falls outside 1..65535. A stored 0 becomes 1 and 70000 becomes 65535, and the
                // clamped value is written back into the configuration.
                config.Port = (int)PortNumericUpDown.Maximum;
            }
            else if (config.Port < PortNumericUpDown.Minimum)
            {
                config.Port = (int)PortNumericUpDown.Minimum;
            }
            // Setting Value here fires ValueChanged, which the cleared flag keeps from reaching
            // the host.
            PortNumericUpDown.Value = config.Port;
            PortNumericUpDown.DataBindings.Add("Value", config,
                "Port", true,
                DataSourceUpdateMode.OnPropertyChanged);

            MDC3GPollTimersControl.Bind(ref config.PollTimers);
            MDC3GConnectionMachineStatusControl.Bind(ref config.ConnectionStatusConfiguration);
            // The second argument is the index of the first input: 0 for inputs 1 to 12 and 12 for
            // inputs 13 to 24, matching the row labels of each tab.
            Inputs1To12Control.Bind(ref config, 0);
            Inputs13To24Control.Bind(ref config, 12);
            // The flag is set back only after every child control is bound, since each child
            // raises SettingsChanged while it is being filled.
            m_ChangeSettingsEventEnableFlag = true;
        }

        private void ClearBinding()
        {
            MachineURLTextBox.DataBindings.Clear();
            PortNumericUpDown.DataBindings.Clear();
        }

        private void OnSettingsChanged()
        {
            if (SettingsChanged != null && m_ChangeSettingsEventEnableFlag) //if m_ChangeSettingsEventEnableFlag is true
            {
                SettingsChanged(this, new EventArgs());
            }
        }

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

        private void PollTimerNumericUpDown_KeyPress(object sender, KeyPressEventArgs e)
        {
            OnSettingsChanged();
        }

        private void PredatorTextBox_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            OnSettingsChanged();
        }

        private void NumericUpDown_ValueChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// This fires for every key, including keys that leave the value unchanged, so one edit can
        /// give the host more than one notification.
        /// </summary>
        private void NumericUpDown_KeyPress(object sender, KeyPressEventArgs e)
        {
            OnSettingsChanged();
        }

        private void MachineURLTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            OnSettingsChanged();
        }
    }
}
