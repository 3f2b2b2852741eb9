/*
 * Loads one MTConnect machine configuration into a WinForms setup control and tells the host about
 * edits through IConfigControl. LoadConfiguration wraps the incoming DeviceConfig in an
 * MTConnectMachineConfig and adds or removes tag and threshold tabs. It then calls Bind, which
 * fills the controls and attaches two-way data bindings, and hands each section of the config to
 * its child control. The selected protocol version decides which version panel, counter fields and
 * spindle grids are bound. UpdateProtocolBindings runs both from Bind and whenever the version
 * combo changes. Every change handler goes through OnSettingsChanged, which stays silent while
 * m_SettingsChangeEventEnabledFlag is false during Bind.
 */
#region

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;
using MTConnectComponent.GUIComponents;

#endregion

namespace MTConnectComponent.GUIComponents {
    public partial class MTConnectConfigSetupControl : UserControl, IConfigControl {

        #region Binding

        /// <summary>
        /// Sets up the version 1.2 layout: the spindle handling combo is hidden, and only pallet ID
        /// and power state are turned on among the counter fields. ShowLineNumber is not assigned
        /// here, so it keeps whatever value the previously bound version gave it. The twenty text
        /// boxes form a grid of five columns (Auto, Manual, MDI, SemiAuto, FeedHold) by four states
        /// (Ready, Active, Interrupted, Stopped), each mapped to the Grid1_2Config property of the
        /// same name.
        /// </summary>
        private void Bind1_2Controls()
        {
            SpindleHandlingStyleComboBox.Visible = false;

            MTConnectCountersControl.ShowPalletID = true;
            MTConnectCountersControl.ShowLineLabel = false;
            MTConnectCountersControl.ShowWorkHoldingID = false;
            MTConnectCountersControl.ShowMaterial = false;
            MTConnectCountersControl.ShowMaintenanceID = false;
            MTConnectCountersControl.ShowOperatorID = false;
            MTConnectCountersControl.ShowSetupID = false;

            MTConnectCountersControl.ShowWorking = false;
            MTConnectCountersControl.ShowLoaded = false;
            MTConnectCountersControl.ShowOperating = false;
            MTConnectCountersControl.ShowPowered = false;
            MTConnectCountersControl.ShowOffsetLength = false;
            MTConnectCountersControl.ShowOffsetDiameter = false;
            MTConnectCountersControl.ShowWorkOffset = false;
            MTConnectCountersControl.ShowEndOfPrimaryBar = false;
            MTConnectCountersControl.ShowEndOfAuxiliaryBar = false;

            MTConnectCountersControl.ShowLinePower = false;
            MTConnectCountersControl.ShowControlPower = false;
            MTConnectCountersControl.ShowFunctionalMode = false;

            MTConnectCountersControl.ShowPowerState = true;

            // Text is copied in first so the boxes show the stored values before the bindings
            // below take over keeping them in sync.
            AutoReady1_2TextBox.Text = m_Config.Grid1_2Config.AutoReady;
            ManualReady1_2TextBox.Text = m_Config.Grid1_2Config.ManualReady;
            MDIReady1_2TextBox.Text = m_Config.Grid1_2Config.MDIReady;
            SemiAutoReady1_2TextBox.Text = m_Config.Grid1_2Config.SemiAutoReady;
            FeedHoldReady1_2TextBox.Text = m_Config.Grid1_2Config.FeedHoldReady;

            AutoActive1_2TextBox.Text = m_Config.Grid1_2Config.AutoActive;
            ManualActive1_2TextBox.Text = m_Config.Grid1_2Config.ManualActive;
            MDIActive1_2TextBox.Text = m_Config.Grid1_2Config.MDIActive;
            SemiAutoActive1_2TextBox.Text = m_Config.Grid1_2Config.SemiAutoActive;
            FeedHoldActive1_2TextBox.Text = m_Config.Grid1_2Config.FeedHoldActive;

            AutoInterrupted1_2TextBox.Text = m_Config.Grid1_2Config.AutoInterrupted;
            ManualInterrupted1_2TextBox.Text = m_Config.Grid1_2Config.ManualInterrupted;
            MDIInterrupted1_2TextBox.Text = m_Config.Grid1_2Config.MDIInterrupted;
            SemiAutoInterrupted1_2TextBox.Text = m_Config.Grid1_2Config.SemiAutoInterrupted;
            FeedHoldInterrupted1_2TextBox.Text = m_Config.Grid1_2Config.FeedHoldInterrupted;

            AutoStopped1_2TextBox.Text = m_Config.Grid1_2Config.AutoStopped;
            ManualStopped1_2TextBox.Text = m_Config.Grid1_2Config.ManualStopped;
            MDIStopped1_2TextBox.Text = m_Config.Grid1_2Config.MDIStopped;
            SemiAutoStopped1_2TextBox.Text = m_Config.Grid1_2Config.SemiAutoStopped;
            FeedHoldStopped1_2TextBox.Text = m_Config.Grid1_2Config.FeedHoldStopped;

            // The Auto column is left out on purpose: only the Manual, MDI, SemiAuto and FeedHold
            // boxes of each state are passed to BindEnableToControllerModeMissingEnabled, so the
            // five Auto boxes are not affected by it.
            var controlList = new List<Control>
                                  {
                                      ManualReady1_2TextBox,
                                      MDIReady1_2TextBox,
                                      SemiAutoReady1_2TextBox,
                                      FeedHoldReady1_2TextBox,

                                      ManualActive1_2TextBox,
                                      MDIActive1_2TextBox,
                                      SemiAutoActive1_2TextBox,
                                      FeedHoldActive1_2TextBox,

                                      ManualInterrupted1_2TextBox,
                                      MDIInterrupted1_2TextBox,
                                      SemiAutoInterrupted1_2TextBox,
                                      FeedHoldInterrupted1_2TextBox,

                                      ManualStopped1_2TextBox,
                                      MDIStopped1_2TextBox,
                                      SemiAutoStopped1_2TextBox,
                                      FeedHoldStopped1_2TextBox
                                  };
            BindEnableToControllerModeMissingEnabled(controlList);

            // DataSourceUpdateMode.OnPropertyChanged writes each change of Text into Grid1_2Config
            // at once rather than waiting for the box to validate. The fourth argument, true,
            // turns on formatting.
            AutoReady1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "AutoReady", true, DataSourceUpdateMode.OnPropertyChanged);
            ManualReady1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "ManualReady", true, DataSourceUpdateMode.OnPropertyChanged);
            MDIReady1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "MDIReady", true, DataSourceUpdateMode.OnPropertyChanged);
            SemiAutoReady1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "SemiAutoReady", true, DataSourceUpdateMode.OnPropertyChanged);
            FeedHoldReady1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "FeedHoldReady", true, DataSourceUpdateMode.OnPropertyChanged);

            AutoActive1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "AutoActive", true, DataSourceUpdateMode.OnPropertyChanged);
            ManualActive1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "ManualActive", true, DataSourceUpdateMode.OnPropertyChanged);
            MDIActive1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "MDIActive", true, DataSourceUpdateMode.OnPropertyChanged);
            SemiAutoActive1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "SemiAutoActive", true, DataSourceUpdateMode.OnPropertyChanged);
            FeedHoldActive1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "FeedHoldActive", true, DataSourceUpdateMode.OnPropertyChanged);

            AutoInterrupted1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "AutoInterrupted", true, DataSourceUpdateMode.OnPropertyChanged);
            ManualInterrupted1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "ManualInterrupted", true, DataSourceUpdateMode.OnPropertyChanged);
            MDIInterrupted1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "MDIInterrupted", true, DataSourceUpdateMode.OnPropertyChanged);
            SemiAutoInterrupted1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "SemiAutoInterrupted", true, DataSourceUpdateMode.OnPropertyChanged);
            FeedHoldInterrupted1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "FeedHoldInterrupted", true, DataSourceUpdateMode.OnPropertyChanged);

            AutoStopped1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "AutoStopped", true, DataSourceUpdateMode.OnPropertyChanged);
            ManualStopped1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "ManualStopped", true, DataSourceUpdateMode.OnPropertyChanged);
            MDIStopped1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "MDIStopped", true, DataSourceUpdateMode.OnPropertyChanged);
            SemiAutoStopped1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "SemiAutoStopped", true, DataSourceUpdateMode.OnPropertyChanged);
            FeedHoldStopped1_2TextBox.DataBindings.Add("Text", m_Config.Grid1_2Config, "FeedHoldStopped", true, DataSourceUpdateMode.OnPropertyChanged);
        }

        /// <summary>
        /// Sets up the version 1.3 layout. Compared with 1.2 it also shows line number, operator
        /// ID, end of primary and auxiliary bar, and functional mode. It shows the spindle handling
        /// combo and binds five grid controls.
        /// </summary>
        private void Bind1_3Controls()
        {
            // This method can run again each time the version changes, and WinForms throws if a
            // second binding is added to the same SelectedItem property, so the old binding is
            // cleared first.
            SpindleHandlingStyleComboBox.DataBindings.Clear();
            SpindleHandlingStyleComboBox.Visible = true;

            MTConnectCountersControl.ShowPalletID = true;
            MTConnectCountersControl.ShowLineNumber = true;
            MTConnectCountersControl.ShowLineLabel = false;
            MTConnectCountersControl.ShowWorkHoldingID = false;
            MTConnectCountersControl.ShowMaterial = false;
            MTConnectCountersControl.ShowMaintenanceID = false;
            MTConnectCountersControl.ShowOperatorID = true;
            MTConnectCountersControl.ShowSetupID = false;

            MTConnectCountersControl.ShowWorking = false;
            MTConnectCountersControl.ShowLoaded = false;
            MTConnectCountersControl.ShowOperating = false;
            MTConnectCountersControl.ShowPowered = false;
            MTConnectCountersControl.ShowOffsetLength = false;
            MTConnectCountersControl.ShowOffsetDiameter = false;
            MTConnectCountersControl.ShowWorkOffset = false;
            MTConnectCountersControl.ShowEndOfPrimaryBar = true;
            MTConnectCountersControl.ShowEndOfAuxiliaryBar = true;

            MTConnectCountersControl.ShowLinePower = false;
            MTConnectCountersControl.ShowControlPower = false;
            MTConnectCountersControl.ShowFunctionalMode = true;

            MTConnectCountersControl.ShowPowerState = true;

            // The stored style is selected before the binding is added so the combo opens on the
            // saved value.
            SpindleHandlingStyleComboBox.SelectedItem = m_Config.SpindleHandlingStyle;
            SpindleHandlingStyleComboBox.DataBindings.Add("SelectedItem", m_Config, "SpindleHandlingStyle", true, DataSourceUpdateMode.OnPropertyChanged);

            // Grid1_3Config is indexed 0 through 4, so it must hold at least five entries or this
            // throws. Index 0 goes to the main grid and indexes 1 to 4 go to the Spindle2 to
            // Spindle5 grids.
            MTConnect1_3GridControl.Bind(m_Config.Grid1_3Config[0]);
            MTConnect1_3Spindle2GridControl.Bind(m_Config.Grid1_3Config[1]);
            MTConnect1_3Spindle3GridControl.Bind(m_Config.Grid1_3Config[2]);
            MTConnect1_3Spindle4GridControl.Bind(m_Config.Grid1_3Config[3]);
            MTConnect1_3Spindle5GridControl.Bind(m_Config.Grid1_3Config[4]);
        }

        /// <summary>
        /// Sets up the version 1.4 layout, which shows every counter field listed here except power
        /// state. No other version hides power state. Apart from that, the spindle combo handling
        /// and the five-grid binding match Bind1_3Controls but use Grid1_4Config.
        /// </summary>
        private void Bind1_4Controls()
        {
            SpindleHandlingStyleComboBox.DataBindings.Clear();
            SpindleHandlingStyleComboBox.Visible = true;

            MTConnectCountersControl.ShowPalletID = true;
            MTConnectCountersControl.ShowLineLabel = true;
            MTConnectCountersControl.ShowWorkHoldingID = true;
            MTConnectCountersControl.ShowMaterial = true;
            MTConnectCountersControl.ShowMaintenanceID = true;
            MTConnectCountersControl.ShowOperatorID = true;
            MTConnectCountersControl.ShowSetupID = true;
            MTConnectCountersControl.ShowLineNumber = true;

            MTConnectCountersControl.ShowWorking = true;
            MTConnectCountersControl.ShowLoaded = true;
            MTConnectCountersControl.ShowOperating = true;
            MTConnectCountersControl.ShowPowered = true;

            MTConnectCountersControl.ShowOffsetLength = true;
            MTConnectCountersControl.ShowOffsetDiameter = true;
            MTConnectCountersControl.ShowWorkOffset = true;
            MTConnectCountersControl.ShowEndOfPrimaryBar = true;
            MTConnectCountersControl.ShowEndOfAuxiliaryBar = true;
            MTConnectCountersControl.ShowLinePower = true;
            MTConnectCountersControl.ShowControlPower = true;
            MTConnectCountersControl.ShowFunctionalMode = true;

            MTConnectCountersControl.ShowPowerState = false;

            SpindleHandlingStyleComboBox.SelectedItem = m_Config.SpindleHandlingStyle;
            SpindleHandlingStyleComboBox.DataBindings.Add("SelectedItem", m_Config, "SpindleHandlingStyle", true, DataSourceUpdateMode.OnPropertyChanged);

            MTConnect1_4GridControl.Bind(m_Config.Grid1_4Config[0]);
            MTConnect1_4Spindle2GridControl.Bind(m_Config.Grid1_4Config[1]);
            MTConnect1_4Spindle3GridControl.Bind(m_Config.Grid1_4Config[2]);
            MTConnect1_4Spindle4GridControl.Bind(m_Config.Grid1_4Config[3]);
            MTConnect1_4Spindle5GridControl.Bind(m_Config.Grid1_4Config[4]);
        }

        /// <summary>
        /// Copies every section of the configuration into the controls and binds them.
        /// UpdateProtocolBindings works on m_Config rather than on the parameter. LoadConfiguration
        /// passes m_Config by ref, so both names point to the same object.
        /// </summary>
        private void Bind(ref MTConnectMachineConfig config)
        {
            // Turned off for the whole method so the programmatic changes below, including the
            // OnSettingsChanged call inside UpdateProtocolBindings, do not reach the host as user
            // edits.
            m_SettingsChangeEventEnabledFlag = false;

            ClearBindings();

            MachineURLAddressTextBox.Text = config.Address;
            PathTextBox.Text = config.Path;
            ControllerModeMissingEnabledCheckBox.Checked = config.ControllerModeMissingEnabled;
            // The stored version is turned into combo text. For example, "1.3" becomes "Version
            // 1.3", which matches a case in UpdateProtocolBindings. Any other text ends up in that
            // method's 1.4 default.
            VersionSelectComboBox.SelectedItem = "Version " + config.ProtocolVersion;

            MTConnectCountersControl.Bind(ref config.Counters);
            MTConnectConnectionMachineStatusControl.Bind(ref config.ConnectionStatus);
            MTConnectMachineStatusControl.Bind(ref config.MachineStatus);
            MTConnectSpindleFeedRapidControl.Bind(ref config.SpindleFeedRapidStatus);

            // Called directly so the version panel is bound even when setting SelectedItem above
            // does not change the selection and no change event fires.
            UpdateProtocolBindings();

            // The second argument is a zero-based start offset that steps by ten. For example, 20
            // is passed to the control for tags 21 to 30. All five tag controls share the one
            // config.TagStatus, and the threshold controls below share config.ThresholdStatus in
            // the same way.
            Tag1To10Control.Bind(ref config.TagStatus, 0U);
            Tag11To20Control.Bind(ref config.TagStatus, 10U);
            Tag21To30Control.Bind(ref config.TagStatus, 20U);
            Tag31To40Control.Bind(ref config.TagStatus, 30U);
            Tag41To50Control.Bind(ref config.TagStatus, 40U);

            TagThreshold1To10Control.Bind(ref config.ThresholdStatus, 0U);
            TagThreshold11To20Control.Bind(ref config.ThresholdStatus, 10U);
            TagThreshold21To30Control.Bind(ref config.ThresholdStatus, 20U);
            TagThreshold31To40Control.Bind(ref config.ThresholdStatus, 30U);
            TagThreshold41To50Control.Bind(ref config.ThresholdStatus, 40U);

            MachineURLAddressTextBox.DataBindings.Add("Text", config, "Address", true, DataSourceUpdateMode.OnPropertyChanged);
            PathTextBox.DataBindings.Add("Text", config, "Path", true, DataSourceUpdateMode.OnPropertyChanged);
            ControllerModeMissingEnabledCheckBox.DataBindings.Add("Checked", config, "ControllerModeMissingEnabled", true, DataSourceUpdateMode.OnPropertyChanged);

            MTConnectPollTimersControl.Bind(ref config.PollTimers);

            // From here on, edits to the bound controls raise SettingsChanged to the host.
            m_SettingsChangeEventEnabledFlag = true;
        }

        /// <summary>
        /// Chooses the tab set for enterprise or non-enterprise use. Outside enterprise mode the
        /// tabs for tags 11 to 50 and all five threshold tabs are removed. The tags 1 to 10 tab is
        /// never touched here, so it stays in both modes.
        /// </summary>
        private void UpdateEnterpriseLayout(bool enterprise)
        {
            if (enterprise)
            {
                ConfigTabControl.AddTab(Tag11To20TabPage);
                ConfigTabControl.AddTab(Tags21To30TabPage);
                ConfigTabControl.AddTab(Tag31To40TabPage);
                ConfigTabControl.AddTab(Tag41To50TabPage);

                ConfigTabControl.AddTab(Threshold1To10TabPage);
                ConfigTabControl.AddTab(Threshold11To20TabPage);
                ConfigTabControl.AddTab(Threshold21To30TabPage);
                ConfigTabControl.AddTab(Threshold31To40TabPage);
                ConfigTabControl.AddTab(Threshold41To50TabPage);
            }
            else
            {
                ConfigTabControl.RemoveTab(Tag11To20TabPage);
                ConfigTabControl.RemoveTab(Tags21To30TabPage);
                ConfigTabControl.RemoveTab(Tag31To40TabPage);
                ConfigTabControl.RemoveTab(Tag41To50TabPage);

                ConfigTabControl.RemoveTab(Threshold1To10TabPage);
                ConfigTabControl.RemoveTab(Threshold11To20TabPage);
                ConfigTabControl.RemoveTab(Threshold21To30TabPage);
                ConfigTabControl.RemoveTab(Threshold31To40TabPage);
                ConfigTabControl.RemoveTab(Threshold41To50TabPage);
            }
        }

        #endregion

        /// <summary>
        /// Shared handler for the grid controls' change events. It only forwards to
        /// OnSettingsChanged, so it is silenced by the same flag.
        /// </summary>
        private void AnyGridControl_SettingsChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// Opens the browser dialog on the current address. The text box is overwritten only when
        /// the dialog returns OK, so cancelling keeps the typed address.
        /// </summary>
        private void BrowseMachineButton_Click(object sender, EventArgs e)
        {
            var browser = new MTConnectBrowser();

            browser.Address = MachineURLAddressTextBox.Text;
            DialogResult result = browser.ShowDialog();

            if (result == DialogResult.OK)
            {
                // Because the address box is bound with OnPropertyChanged, assigning Text here
                // also writes the new address into the config's Address.
                MachineURLAddressTextBox.Text = browser.Address;
            }
        }

        /// <summary>
        /// Chooses the version panel from the combo text. When nothing is selected, "as string"
        /// gives null, which, like any unmatched text, falls to the 1.4 branch. Every branch clears
        /// the previous version's bindings first, sets the panel height (180 for 1.1 and 1.2, 275
        /// for 1.3 and 1.4), and writes the version string back to m_Config so the saved version
        /// follows the combo. Each branch then binds that version's controls.
        /// </summary>
        private void UpdateProtocolBindings()
        {
            switch (VersionSelectComboBox.SelectedItem as string)
            {
                case "Version 1.1":
                    ClearVersionBindings();
                    VersionDynamicPanel.Height = 180;
                    VersionDynamicPanel.SelectedTab = Version1_1TabPage;
                    m_Config.ProtocolVersion = "1.1";
                    SpindleStyleLabel.Visible = false;
                    Bind1_1Controls();
                    break;

                case "Version 1.2":
                    ClearVersionBindings();
                    VersionDynamicPanel.Height = 180;
                    VersionDynamicPanel.SelectedTab = Version1_2TabPage;
                    m_Config.ProtocolVersion = "1.2";
                    SpindleStyleLabel.Visible = false;
                    Bind1_2Controls();
                    break;

                case "Version 1.3":
                    ClearVersionBindings();
                    VersionDynamicPanel.Height = 275;
                    VersionDynamicPanel.SelectedTab = Version1_3TabPage;
                    m_Config.ProtocolVersion = "1.3";
                    SpindleStyleLabel.Visible = true;
                    Bind1_3Controls();
                    break;

                default:
                    ClearVersionBindings();
                    VersionDynamicPanel.Height = 275;
                    VersionDynamicPanel.SelectedTab = Version1_4TabPage;
                    m_Config.ProtocolVersion = "1.4";
                    SpindleStyleLabel.Visible = true;
                    Bind1_4Controls();
                    break;
            }

            // Raised after every switch. It is ignored during Bind because the flag is off there.
            OnSettingsChanged();
        }

        /// <summary>
        /// UpdateProtocolBindings has just set m_Config.ProtocolVersion to "1.1", "1.2", "1.3" or
        /// "1.4". The switch below therefore always reaches exactly one spindle handler, with 1.4
        /// as the fall-through after the switch. The combo's current selection is passed even for
        /// 1.1 and 1.2, where 1.2 hides the combo.
        /// </summary>
        private void VersionSelectComboBox_SelectedIndexChanged(object sender, EventArgs e)
        {
            UpdateProtocolBindings();

            switch (m_Config.ProtocolVersion)
            {
                case "1.1":
                    MTConnect1_1SpindleHandling(SpindleHandlingStyleComboBox.SelectedItem as string);
                    return;

                case "1.2":
                    MTConnect1_2SpindleHandling(SpindleHandlingStyleComboBox.SelectedItem as string);
                    return;

                case "1.3":
                    MTConnect1_3SpindleHandling(SpindleHandlingStyleComboBox.SelectedItem as string);
                    return;
            }

            MTConnect1_4SpindleHandling(SpindleHandlingStyleComboBox.SelectedItem as string);
        }

        #region IConfigControl Members

        /// <summary>
        /// Builds a fresh MTConnectMachineConfig on every load, so bindings from an earlier load
        /// must go, which Bind does through ClearBindings. The tab layout is set before binding.
        /// The method always reports success.
        /// </summary>
        bool IConfigControl.LoadConfiguration(DeviceConfig config, bool enterprise)
        {
            m_Config = new MTConnectMachineConfig(config);
            UpdateEnterpriseLayout(enterprise);
            Bind(ref m_Config);

            return true;
        }

        /// <summary>
        /// Returns the config it was given unchanged. Nothing from m_Config is copied back here.
        /// </summary>
        DeviceConfig IConfigControl.FinalConfiguration(DeviceConfig config)
        {
            return config;
        }

        /// <summary>
        /// No checks are made, so any state of the form counts as valid.
        /// </summary>
        bool IConfigControl.IsSettingsValid()
        {
            return true;
        }

        /// <summary>
        /// Explicit interface event backed by the private m_UnderlyingSettingsChanged delegate. The
        /// host subscribes through IConfigControl and OnSettingsChanged raises it.
        /// </summary>
        event EventHandler IConfigControl.SettingsChanged
        {
            add { m_UnderlyingSettingsChanged += value; }
            remove { m_UnderlyingSettingsChanged -= value; }
        }

        #endregion

        /// <summary>
        /// Raises only when someone has subscribed, so there is no call through a null delegate,
        /// and only outside Bind, where the flag is false.
        /// </summary>
        private void OnSettingsChanged()
        {
            if (m_UnderlyingSettingsChanged != null && m_SettingsChangeEventEnabledFlag)
            {
                m_UnderlyingSettingsChanged(this, EventArgs.Empty);
            }
        }

        private void MTConnectControl_SettingsChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// KeyPress fires for every key, including keys that leave the text unchanged, so the host
        /// can get SettingsChanged without a real change.
        /// </summary>
        private void AnyModification_KeyPress(object sender, KeyPressEventArgs e)
        {
            OnSettingsChanged();
        }

        private void AnyNumericUpDown_ValueChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void MachineURLAddressTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// Forwards property change notifications from bound objects, so edits made through child
        /// controls reach the host as well.
        /// </summary>
        private void Any_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            OnSettingsChanged();
        }
    }
}
