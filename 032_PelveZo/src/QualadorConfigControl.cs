using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.CNCService.Plugins.Standard_GUI.Utility;
using Predator.GUI;

namespace PelveZo
{
    public partial class QualadorConfigControl : UserControl, IConfigControl
    {
        #region Private Member Fields

        /// <summary>
        /// This is the privately used configuration object for QualadorConfig handling.
        /// </summary>
        private QualadorConfig m_Config;
        
        /// <summary>
        ///  Enabling flag to prevent excess setting changed events from firing during databinding.
        /// </summary>
        private bool m_ChangeSettingsEventEnableFlag;
        
        #endregion

        #region Ctor

        /// <summary>
        /// Constructor that initialises a new instance of the <see cref="QualadorConfigControl"></see> class.
        /// </summary>
        public QualadorConfigControl()
        {
            // The enable flag starts false, so no change is reported until the first Bind
            // completes.
            InitializeComponent();
        }

        /// <summary>
        /// Validates the configuration provided against any required rules or conditions.
        /// </summary>
        /// <param name="machineConfig"> The configuration object to validate. </param>
        /// <returns> True if the configuration is validated, false otherwise. </returns>
        private bool ValidateConfiguration(DeviceConfig machineConfig)
        {
            return true;
        }

        #endregion

        #region IConfigControl Members

        /// <summary>
        /// This event is called whenever the settings have been changed by the user.
        /// </summary>
        public event EventHandler SettingsChanged;

        /// <summary>
        /// Loads a new configuration into this component.
        /// This will configure the plugin to work in the context provided by the configuration.
        /// </summary>
        /// <param name="machineConfig"> The device configuration to load into the plugin. </param>
        /// <param name="enterprise"> True if the service is in enterprise mode, false otherwise. </param>
        /// <returns> True if the device configuration was loaded successfully, false otherwise. </returns>
        bool IConfigControl.LoadConfiguration(DeviceConfig machineConfig, bool enterprise)
        {
            // A null configuration returns false and leaves the current binding and m_Config in
            // place.
            if (machineConfig == null)
            {
                return false;
            }
            if (!ValidateConfiguration(machineConfig))
            {
                return false;
            }
            // Each successful load creates a new QualadorConfig, and Bind below moves every control
            // onto it.
            m_Config = new QualadorConfig(ref machineConfig);
            Bind(ref m_Config);
            return true;
        }

        /// <summary>
        /// Returns true/false to indicate if the current settings in this component are validated and correct.
        /// </summary>
        /// <returns> True if the settings are valid, false otherwise. </returns>
        bool IConfigControl.IsSettingsValid()
        {
            // m_Config is null until LoadConfiguration has succeeded once, so calling this earlier
            // throws NullReferenceException.
            return ValidateConfiguration(m_Config.GetInternalConfig());
        }

        /// <summary>
        /// Transforms the loaded device configuration to reflect the settings that are currently exhibited
        /// by this component.
        /// The device configuration can be subsequently saved to the configuration database or raw xml.
        /// </summary>
        /// <param name="config"> The device config to transform with the settings. </param>
        /// <returns> The device configuration that has been transformed with the settings in this component.</returns>
        DeviceConfig IConfigControl.FinalConfiguration(DeviceConfig config)
        {
            return config;
        }

        #endregion

        #region Custom Methods

        /// <summary>
        /// This method will bind all of the controls on this form to the provided device configuration object.
        /// </summary>
        /// <param name="config"> The device configuration to bind to all the controls. </param>
        private void Bind(ref QualadorConfig config)
        {
            // Assigning the control values below fires ValueChanged and the text box handlers;
            // with the flag off, OnSettingsChanged drops those events, so loading a configuration
            // never looks like a user edit.
            m_ChangeSettingsEventEnableFlag = false;
            // Adding a second "Text" or "Value" binding to the same control throws, so the old
            // bindings must go before a reloaded configuration is bound.
            ClearBinding();
            // Config Ip

            MachineIPTextBox.Text = config.MachineIP;
            MachineIPTextBox.DataBindings.Add("Text", config, "MachineIP", true, DataSourceUpdateMode.OnPropertyChanged);

            // Port
            PortNumericUpDown.Value = config.MachinePort;
            // The direct assignment above throws ArgumentOutOfRangeException if the stored port is
            // outside the designer range of 0 to 65535; the binding then writes each new value
            // back to the config as it changes.
            PortNumericUpDown.DataBindings.Add("Value", config, "MachinePort", true, DataSourceUpdateMode.OnPropertyChanged);

            // Spindle, head, side
            SpindleHeadSideNumericUpDown.Value = config.SpindleHeadSide;
            // Same rule as the port, with a designer range of 0 to 32.
            SpindleHeadSideNumericUpDown.DataBindings.Add("Value", config, "SpindleHeadSide", true, DataSourceUpdateMode.OnPropertyChanged);

            /*****************************
             Machine Status Tab
             ****************************/
            QualadorMachineStatusControl.Bind(ref config.MachineStatus);

            /********************
             Connection Control
             ********************/
            QualadorConnectionMachineStatusControl.Bind(ref config.ConnectionStatusConfiguration);

            /*********************************
             Spindle and Feed and Rapid Tab
             ********************************/
            QualadorSpindleFeedRapidControl.Bind(ref config.SpindleRapidFeedConfiguration);


            /***************
             DigitalIO Tab
             ***************/
            QualadorDigitalIOControl.Bind(ref config.DigitalIOConfiguration, 0u);

            /******************
            PollTimer Control
            ******************/
            QualadorPollTimersControl.Bind(ref config.PollTimers);

            // Re-enabled only after every child control is bound, so events raised by the child
            // Bind calls are also suppressed.
            m_ChangeSettingsEventEnableFlag = true;
        }

        /// <summary>
        /// Clears all the databindings from this form.
        /// </summary>
        private void ClearBinding()
        {
            MachineIPTextBox.DataBindings.Clear();
            PortNumericUpDown.DataBindings.Clear();
            SpindleHeadSideNumericUpDown.DataBindings.Clear();
        }

        /// <summary>
        /// Called when the settings are changed for the spindle,rapid and feed control.
        /// </summary>
        /// <param name="sender"> The object that has called the event. </param>
        /// <param name="e"> The Event args object. </param>
        private void QualadorSpindleFeedRapidControl_SettingsChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// Called when the setting are changed. This method checks that the caller is enabled
        /// to call the settingsChanged event before firing.
        /// </summary>
        private void OnSettingsChanged()
        {
            // With no subscribers nothing is raised, whatever the flag holds.
            if (SettingsChanged != null)
            {
                if (m_ChangeSettingsEventEnableFlag)
                {
                    SettingsChanged(this, new EventArgs());
                }
            }
        }

        /// <summary>
        /// Called when the checked state of an item enable check box has changed.
        /// </summary>
        /// <param name="sender"> The object that has called the event. </param>
        /// <param name="e"> The Event args object. </param>
        private void AnyItemEnableCheckBox_CheckedChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// Called when the any custom control rasies a settres changed event.
        /// </summary>
        /// <param name="sender"> The object that has called the event. </param>
        /// <param name="e"> The Event args object. </param>
        private void AnyControl_SettingsChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// Called when the text in any of the predator text boxes was changed.
        /// </summary>
        /// <param name="sender"> The object that has called the event. </param>
        /// <param name="e"> The Event args object. </param>
        private void PredatorTextBox_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// Event called when the value of a number control has been changed.
        /// </summary>
        /// <param name="sender"> The object that has called the event. </param>
        /// <param name="e"> The Event args object. </param>
        private void NumericUpDown_ValueChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// Shared by the port, spindle/head/side and IP text box KeyPress events, so a change is
        /// reported on every key press, before the typed value is committed.
        /// </summary>
        private void NumericUpDown_KeyPress(object sender, KeyPressEventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// Called when the machine status settings are changed.
        /// </summary>
        /// <param name="sender"> The object that has called the event. </param>
        /// <param name="e"> The Event args object. </param>
        private void MachineStatusControl_SettingsChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void QualadorDigitalIOControl_SettingsChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }
        #endregion
    }
}
