/*
 * Edits a Teldazo machine configuration through a tabbed WinForms control and relays every edit as
 * one SettingsChanged event. LoadConfiguration wraps the incoming DeviceConfig in a
 * TeldazoMachineConfig and shows or hides the Program Override tab by the enterprise flag. It then
 * binds the address box and each sub-control to its own section of that config and copies the
 * overrides set in the override control into the status control's highlights. The designer-wired
 * handlers all funnel into OnSettingsChanged, which stays silent while Bind is running.
 */
namespace SelleTor.GUIComponents
{
   using System;
   using System.Collections.Generic;
   using System.Windows.Forms;

   using Predator.CNCService.Plugins;
   using Predator.CNCService.Plugins.State_Machines;
   using Predator.CNCService.Plugins.Standard_GUI;
 using Predator.GUI;

   /// <summary>
   /// Configuration for Standard ASDR Teldazo Machine
   /// </summary>
   internal partial class TeldazoConfigSetupControl : UserControl, IConfigControl
   {
      #region --Constructor--

      /// <summary>
      /// Configuration for Standard ASDR Teldazo Machine
      /// </summary>
      public TeldazoConfigSetupControl()
      {
         InitializeComponent();
      }

      #endregion

      #region --Fields--
 /// <summary>
 /// Rebuilt on each load; sub-controls receive refs to its fields, so replacing it needs another
 /// Bind call.
 /// </summary>
 private TeldazoMachineConfig m_Config;
      private bool m_Enterprise;
      /// <summary>
      /// Cleared by Bind so that loading values into controls raises no SettingsChanged, then set
      /// again once every sub-control is bound.
      /// </summary>
      private bool m_FireEventsFlag = true;
      
      #endregion

      #region --IConfigControl Implementation--

      bool IConfigControl.LoadConfiguration(DeviceConfig config, bool enterprise)
      {
         m_Config = new TeldazoMachineConfig(config);
         m_Enterprise = enterprise;
         UpdateEnterpriseLayout(m_Enterprise);
         Bind(ref m_Config, enterprise);
         // Runs after Bind so the highlights reflect the override values just loaded, not the
         // previous ones.
         ProcessOverrideHighlightings();
         return true;
      }

      DeviceConfig IConfigControl.FinalConfiguration(DeviceConfig config)
      {
         // Returns the argument as it came in; no values from m_Config are copied into it here.
         return config;
      }


      bool IConfigControl.IsSettingsValid()
      {
         return true;
      }

      #endregion

      #region --Public Events--

      /// <summary>
      /// Event to trigger when the settings in this object have been changed.
      /// </summary>
      public event EventHandler SettingsChanged;

      #endregion

      #region --Public Methods--

      /// <summary>
      /// Handles incrementing and decrementing values.
      /// </summary>
      public void NumericUpDown_ValueChanged(object sender, EventArgs e)
      {
         OnSettingsChanged();
      }

      /// <summary>
      /// Handles all controls except for the ComboBoxes. Fires OnSettingsChanged() on any key press.
      /// </summary>
      public void AnyModification_KeyPress(object sender, KeyPressEventArgs e)
      {
         OnSettingsChanged();
      }

      /// <summary>
      /// Gives a central location for other controls that use an Enterprise control to register a settings change.
      /// </summary>
      public void AnyControl_SettingsChanged(object sender, EventArgs e)
      {
         OnSettingsChanged();
      }

      /// <summary>
      /// Handler for Settings Changed from Override Control
      /// </summary>
      public void OverrideControl_SettingsChanged(object sender, EventArgs e)
      {
         // Highlights are refreshed before listeners are told, so the Status tab already matches
         // the new overrides when their handlers run.
         ProcessOverrideHighlightings();
         OnSettingsChanged();
      }

      private void AnyEnabledCheckBox_CheckedChanged(object sender, EventArgs e)
      {
         OnSettingsChanged();
      }

      /// <summary>
      /// Handles the combo boxes.
      /// </summary>
      public void AnyComboBox_SelectedIndexChanged(object sender, EventArgs e)
      {
         OnSettingsChanged();
      }
      #endregion

      #region --Private Methods--

      private void OnSettingsChanged()
      {
         // Skips the event when nothing is subscribed or while the flag is off during binding.
         if (SettingsChanged != null && m_FireEventsFlag)
         {
            SettingsChanged(this, EventArgs.Empty);
         }
      }

      private void ProcessOverrideHighlightings()
      {
         List<MachineState> listOfSetOverrides = TeldazoProgramOverride.GetListOfSetOverrides();

         TeldazoMachineStatusControl.SetOverrideStateHighlights(listOfSetOverrides);
      }

      private void UpdateEnterpriseLayout(bool enterprise)
      {
         if (enterprise)
         {
            // Outside enterprise mode the tab is removed, but its override control is still bound
            // in Bind.
            TabControlMethods.AddTab(ConfigurationTabControl, ProgramOverrideTabPage);
         }
         else
         {
            TabControlMethods.RemoveTab(ConfigurationTabControl, ProgramOverrideTabPage);
         }
      }

      private void ClearBinding()
      {
         TeldazoIPAddressTextBox.DataBindings.Clear();
         TeldazoSpindleFeedRapidControl.DataBindings.Clear();
         TeldazoCountersPageControl.DataBindings.Clear();
      }

      private void Bind(ref TeldazoMachineConfig config, bool enterprise)
      {
         m_FireEventsFlag = false;
         // Clearing first stops a second load from adding a duplicate Text binding to the address
         // box; only these three controls have their DataBindings cleared here.
         ClearBinding();

         TeldazoIPAddressTextBox.Text = config.Address;
         // OnPropertyChanged writes each change of Text straight back to config.Address rather
         // than waiting for validation.
         TeldazoIPAddressTextBox.DataBindings.Add("Text", config, "Address", true, DataSourceUpdateMode.OnPropertyChanged);

         // Each sub-control gets a ref to its matching section of the same config object.
         TeldazoConnectionMachineStatusControl.Bind(ref config.ConnectionStatus);
         TeldazoMachineStatusControl.Bind(ref config.MachineStatus);
         TeldazoSpindleFeedRapidControl.Bind(ref config.SpindleFeedRapid);
         TeldazoCountersPageControl.Bind(ref config.Counters);
         TeldazoProgramOverride.Bind(ref config.ProgramOverride);
         TeldazoPollTimersControl.Bind(ref config.PollTimers);

         m_FireEventsFlag = true;
      }
      /// <summary>
      /// Format and Parse both negate, so the control shows the opposite of the source: a source
      /// true shows as false, and setting the control to false writes true back.
      /// </summary>
      private Binding CreateInverseBooleanBinding(string propertyOnControl, object dataSource, string propertyOnObject, bool formattingEnabled = false, DataSourceUpdateMode dataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged)
      {
         var binding = new Binding(propertyOnControl, dataSource, propertyOnObject, formattingEnabled, dataSourceUpdateMode);
         binding.Format += SwitchBool;
         binding.Parse += SwitchBool;

         return binding;
      }

      private void SwitchBool(object sender, ConvertEventArgs e)
      {
         // Expects a boolean in both directions; a null or non-bool value makes the cast throw.
         e.Value = !(bool)e.Value;
      }

      #endregion
   }
}
