/*
 * Shows a device configuration in a tabbed editor and raises SettingsChanged when the user edits
 * it. LoadConfiguration wraps the incoming DeviceConfig, validates it and calls Bind. Bind copies
 * values into the text boxes and combo box, attaches two-way data bindings, and passes
 * sub-sections of the configuration to the status, counter and poll-timer controls. Every change
 * and key handler goes through OnSettingsChanged, which m_FireEventsFlag silences while Bind runs,
 * so loading is not reported as an edit.
 */
using System;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;
using Predator.Policies;

namespace SecureGerberComponent
{
    public partial class SecureGerberConfigControl : UserControl, IConfigControl
    {
        #region Private definitions

        /// <summary>
        /// Set by LoadConfiguration and then read by IsSettingsValid and the combo box handler.
        /// </summary>
        private SecureGerberConfiguration m_Config;
        /// <summary>
        /// False only while Bind fills the controls, so the TextChanged events that filling causes
        /// do not raise SettingsChanged.
        /// </summary>
        private bool m_FireEventsFlag = true;

        public SecureGerberConfigControl()
        {
            InitializeComponent();


        }

        #endregion

        #region Event controlling.
        private void OnSettingsChanged()
        {
            {
                if (SettingsChanged != null && m_FireEventsFlag)
                    SettingsChanged(this, EventArgs.Empty);
            }
        }

        private void SettingsChangedUI_ValueChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void SettingsChangedUI_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Control characters such as backspace are skipped here, but a deletion still reports
            // through the text box's TextChanged handler.
            if( char.IsControl(e.KeyChar) == true )
                return;
            else
                OnSettingsChanged();
        }

        public event System.EventHandler SettingsChanged;



        #endregion

        #region IConfigControl methods
        /// <summary>
        /// Responsible for loading the configuration into the UI.
        /// </summary>
        public bool LoadConfiguration(DeviceConfig machineConfig, bool enterpise)
        {
            if (machineConfig == null)
                return false;

            // Create a configuration for this device
            m_Config = new SecureGerberConfiguration(machineConfig);

            // Do some validation testing...
            if (ValidateConfiguration(m_Config) == false)
                return false;

            Bind(ref m_Config, enterpise);

            return true;
        }

        /// <summary>
        /// Is the passed in configuration valid/bound successfully.
        /// </summary>
        /// <returns>true or false</returns>
        public bool IsSettingsValid()
        {
            return ValidateConfiguration(m_Config);
        }

        /// <summary>
        /// Gives the UI control the final chance to fill in the configuration
        /// </summary>
        public Predator.CNCService.Plugins.DeviceConfig FinalConfiguration(Predator.CNCService.Plugins.DeviceConfig config)
        {
            return config;
        }

        #endregion

        #region Bind confg members to UI

        private void ClearBinding()
        {
			this.IPAddressTextBox.DataBindings.Clear();
			this.UserNameTextBox.DataBindings.Clear();
			this.PasswordTextBox.DataBindings.Clear();
			this.GerberTypeComboBox.DataBindings.Clear();
			this.InstanceTextBox.DataBindings.Clear();

        }

        private void Bind(ref SecureGerberConfiguration config, bool enterprise)
        {
            m_FireEventsFlag = false;
            // Windows Forms rejects a second binding to the same control property, so bindings
            // left by an earlier load must be removed before they are added again.
            this.ClearBinding();
	
 			this.IPAddressTextBox.Text = config.Address;
			this.UserNameTextBox.Text = config.UserName;
			this.PasswordTextBox.Text = config.Password;
			this.GerberTypeComboBox.SelectedItem = config.GerberType;
			this.InstanceTextBox.Text = config.Instance;

            // OnPropertyChanged writes each edit back to config as soon as the control's property
            // changes, not when the control loses focus.
            this.IPAddressTextBox.DataBindings.Add("Text", config, "Address", true, DataSourceUpdateMode.OnPropertyChanged);
            this.UserNameTextBox.DataBindings.Add("Text", config, "UserName", true, DataSourceUpdateMode.OnPropertyChanged);
            this.PasswordTextBox.DataBindings.Add("Text", config, "Password", true, DataSourceUpdateMode.OnPropertyChanged);
            this.GerberTypeComboBox.DataBindings.Add("SelectedItem", config, "GerberType", true, DataSourceUpdateMode.OnPropertyChanged);
            this.InstanceTextBox.DataBindings.Add("Text", config, "Instance", true, DataSourceUpdateMode.OnPropertyChanged);

            // Passing these fields by ref lets each child control work on the sub-objects held
            // inside m_Config itself.
            m_ConnectionMachineStatusControl.Bind(ref config.ConnectionStatus);
            m_MachineStatusControl.Bind(ref config.MachineStatus);
            m_CountersControl.Bind(ref config.Counters);
            SecureGerberPollTimersControl.Bind(ref config.PollTimers);

            m_FireEventsFlag = true;
		}

        #endregion

        #region Validation methods

        private bool ValidateConfiguration(SecureGerberConfiguration machineConfig)
        {
            return true;
        }
		#endregion

		private void GerberTypeComboBox_SelectionChangeCommitted(object sender, EventArgs e)
		{
            // SelectedItem is one of the designer's strings, "Paragon" or "C200MT"; the as cast
            // yields null if nothing is selected.
            m_Config.GerberType = GerberTypeComboBox.SelectedItem as string;

            OnSettingsChanged();
        }
	}
}
