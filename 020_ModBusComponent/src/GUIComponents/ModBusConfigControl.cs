/*
 * A WinForms settings page that edits a ModBus device's configuration: the host calls
 * LoadConfiguration, which shows or hides the higher-numbered tabs, wraps the DeviceConfig in a
 * ModBusConfig and binds every editor to it. The connection fields use WinForms data binding, and
 * each register grid and the poll-timer and status panels get their slice of the config through
 * their own Bind. Every child control's change notification is funnelled into OnSettingsChanged,
 * which raises SettingsChanged only after binding has finished. IsSettingsValid and
 * FinalConfiguration are meaningful only after LoadConfiguration has succeeded, because m_Config
 * is assigned nowhere else.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Predator.GUI;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using ModBusComponent.Configuration;

namespace ModBusComponent.GUIComponents
{
  /// <summary>
  /// Hosted through the IConfigControl interface, whose members are implemented explicitly, so
  /// callers must hold the control as IConfigControl to reach them.
  /// </summary>
  public class ModBusConfigControl : System.Windows.Forms.UserControl, IConfigControl
  {
    /// <summary>
    /// Wrapper over the DeviceConfig being edited; null until the first successful
    /// LoadConfiguration, and replaced on each later load.
    /// </summary>
    private ModBusConfig m_Config;
    /// <summary>
    /// Gate for SettingsChanged: false while Bind pushes values into controls, so programmatic
    /// updates are not reported as user edits.
    /// </summary>
    private bool m_ChangeSettingsEventEnableFlag = false;

    /// <summary>
    /// Only builds the designer layout; no configuration is bound until LoadConfiguration runs.
    /// </summary>
    public ModBusConfigControl()
    {
      InitializeComponent();
    }

    /// <summary>
    /// Accepts every configuration; LoadConfiguration and IsSettingsValid both route through it, so
    /// a stricter rule added here applies to both.
    /// </summary>
    private bool ValidateConfiguration( DeviceConfig machineConfig )
    {
      return true;
    }

    #region Public Events

    /// <summary>
    /// Raised by OnSettingsChanged whenever any bound field or child panel reports a change, but
    /// not while Bind is running.
    /// </summary>
    public event System.EventHandler SettingsChanged;

    #endregion

    #region IConfigControl members

    /// <summary>
    /// Returns false for a null config or one that fails validation, and in that case leaves the
    /// layout, m_Config and the bindings as they were.
    /// </summary>
    bool IConfigControl.LoadConfiguration( DeviceConfig machineConfig, bool enterprise )
    {
      if( machineConfig == null )
      {
        return false;
      }

      if( !ValidateConfiguration( machineConfig ) )
      {
        return false;
      }

      // The tab layout is set before binding, so the binding step runs with the chosen set of tabs
      // already in place.
      UpdateEnterpriseLayout( enterprise );

      // The DeviceConfig is passed by ref into the wrapper; GetInternalConfig later reads it back
      // for validation.
      m_Config = new ModBusConfig( ref machineConfig );
      Bind( ref m_Config );

      return true;
    }

    /// <summary>
    /// Reads m_Config, so it depends on an earlier successful LoadConfiguration.
    /// </summary>
    bool IConfigControl.IsSettingsValid()
    {
      return ValidateConfiguration( m_Config.GetInternalConfig() );
    }

    /// <summary>
    /// Returns the argument unchanged; nothing from the control is applied here.
    /// </summary>
    DeviceConfig IConfigControl.FinalConfiguration( DeviceConfig config )
    {
      return config;
    }

    #endregion

    #region UpdateEnterpriseLayout
    /// <summary>
    /// The designer adds every tab; this shows registers 11 to 50 of each of the six kinds only in
    /// enterprise mode. The 1 to 10 tabs and the Connection tab are never touched, so every mode
    /// keeps them.
    /// </summary>
    private void UpdateEnterpriseLayout( bool enterprise )
    {
      if( enterprise )
      {
        // Four tabs per register kind, covering entries 11 to 50; the else branch removes exactly
        // the same 24 pages.
        ModBusTabControl.AddTab( Coil11To20TabPage );
        ModBusTabControl.AddTab( Coil21To30TabPage );
        ModBusTabControl.AddTab( Coil31To40TabPage );
        ModBusTabControl.AddTab( Coil41To50TabPage );

        ModBusTabControl.AddTab( Input11To20TabPage );
        ModBusTabControl.AddTab( Input21To30TabPage );
        ModBusTabControl.AddTab( Input31To40TabPage );
        ModBusTabControl.AddTab( Input41To50TabPage );

        ModBusTabControl.AddTab( InputRegister11To20TabPage );
        ModBusTabControl.AddTab( InputRegister21To30TabPage );
        ModBusTabControl.AddTab( InputRegister31To40TabPage );
        ModBusTabControl.AddTab( InputRegister41To50TabPage );

        ModBusTabControl.AddTab( HoldingRegister11To20TabPage );
        ModBusTabControl.AddTab( HoldingRegister21To30TabPage );
        ModBusTabControl.AddTab( HoldingRegister31To40TabPage );
        ModBusTabControl.AddTab( HoldingRegister41To50TabPage );

        ModBusTabControl.AddTab( ThresholdInputRegister11To20TabPage );
        ModBusTabControl.AddTab( ThresholdInputRegister21To30TabPage );
        ModBusTabControl.AddTab( ThresholdInputRegister31To40TabPage );
        ModBusTabControl.AddTab( ThresholdInputRegister41To50TabPage );

        ModBusTabControl.AddTab( ThresholdHoldingRegister11To20TabPage );
        ModBusTabControl.AddTab( ThresholdHoldingRegister21To30TabPage );
        ModBusTabControl.AddTab( ThresholdHoldingRegister31To40TabPage );
        ModBusTabControl.AddTab( ThresholdHoldingRegister41To50TabPage );
      }
      else
      {
        ModBusTabControl.RemoveTab( Coil11To20TabPage );
        ModBusTabControl.RemoveTab( Coil21To30TabPage );
        ModBusTabControl.RemoveTab( Coil31To40TabPage );
        ModBusTabControl.RemoveTab( Coil41To50TabPage );

        ModBusTabControl.RemoveTab( Input11To20TabPage );
        ModBusTabControl.RemoveTab( Input21To30TabPage );
        ModBusTabControl.RemoveTab( Input31To40TabPage );
        ModBusTabControl.RemoveTab( Input41To50TabPage );

        ModBusTabControl.RemoveTab( InputRegister11To20TabPage );
        ModBusTabControl.RemoveTab( InputRegister21To30TabPage );
        ModBusTabControl.RemoveTab( InputRegister31To40TabPage );
        ModBusTabControl.RemoveTab( InputRegister41To50TabPage );

        ModBusTabControl.RemoveTab( HoldingRegister11To20TabPage );
        ModBusTabControl.RemoveTab( HoldingRegister21To30TabPage );
        ModBusTabControl.RemoveTab( HoldingRegister31To40TabPage );
        ModBusTabControl.RemoveTab( HoldingRegister41To50TabPage );

        ModBusTabControl.RemoveTab( ThresholdInputRegister11To20TabPage );
        ModBusTabControl.RemoveTab( ThresholdInputRegister21To30TabPage );
        ModBusTabControl.RemoveTab( ThresholdInputRegister31To40TabPage );
        ModBusTabControl.RemoveTab( ThresholdInputRegister41To50TabPage );

        ModBusTabControl.RemoveTab( ThresholdHoldingRegister11To20TabPage );
        ModBusTabControl.RemoveTab( ThresholdHoldingRegister21To30TabPage );
        ModBusTabControl.RemoveTab( ThresholdHoldingRegister31To40TabPage );
        ModBusTabControl.RemoveTab( ThresholdHoldingRegister41To50TabPage );
      }
    }

    #endregion

    #region Bind
    /// <summary>
    /// Rebinding order matters: events are muted, old bindings are cleared, values are written and
    /// new bindings are added, and only then are events re-enabled.
    /// </summary>
    private void Bind( ref ModBusConfig config )
    {
      // Without this, the ValueChanged and CheckedChanged handlers fired by the assignments below
      // would raise SettingsChanged during a load.
      m_ChangeSettingsEventEnableFlag = false;

      // WinForms throws when two bindings in one control's collection target the same property, so
      // a second load would fail without this clear.
      ClearBinding();

      // The value is written before the binding is added, while events are still muted.
      MachineURLTextBox.Text = config.MachineURL;
      MachineURLTextBox.DataBindings.Add( "Text", config, "MachineURL", true, DataSourceUpdateMode.OnPropertyChanged );

      // Assigning a NumericUpDown value outside Minimum to Maximum throws, so the port is clamped
      // first. With the designer range of 1 to 65535, a stored 70000 becomes 65535 and 0 becomes
      // 1. The clamped value is written back into the config itself.
      if( config.Port > PortNumericUpDown.Maximum )
      {
        config.Port = (int)PortNumericUpDown.Maximum;
      }
      else if( config.Port < PortNumericUpDown.Minimum )
      {
        config.Port = (int)PortNumericUpDown.Minimum;
      }

      // OnPropertyChanged mode pushes each check-state change straight into the config rather than
      // waiting for validation.
      HasUnitIDCheckBox.Checked = config.HasUnitID;
      HasUnitIDCheckBox.DataBindings.Add( "Checked", config, "HasUnitID", true, DataSourceUpdateMode.OnPropertyChanged );

      OddAddressingCheckBox.Checked = config.HasOddAddressing;
      OddAddressingCheckBox.DataBindings.Add( "Checked", config, "HasOddAddressing", true, DataSourceUpdateMode.OnPropertyChanged );

      {
        UnitIDNumericUpDown.Value = config.UnitID;
        // The enabled state starts from HasUnitID and then follows it through the binding below.
        UnitIDNumericUpDown.Enabled = config.HasUnitID;

        UnitIDNumericUpDown.DataBindings.Add( "Value", config, "UnitID", true, DataSourceUpdateMode.OnPropertyChanged );
        // Never mode makes this binding one-way, from config to control, so toggling Enabled can
        // never write HasUnitID.
        UnitIDNumericUpDown.DataBindings.Add( "Enabled", config, "HasUnitID", true, DataSourceUpdateMode.Never );
      }

      // Runs after the clamp, so the value is always inside the control's range here.
      PortNumericUpDown.Value = config.Port;
      PortNumericUpDown.DataBindings.Add( "Value", config, "Port", true, DataSourceUpdateMode.OnPropertyChanged );

      // Each register grid shows ten entries, and the offset is where its slice starts. For
      // example, 20 feeds the grid whose rows are labelled 21st to 30th Coil. All five grids of a
      // kind share the same array.
      Coil1_10Control.Bind( ref config.Coils, 0 );
      Coil11_20Control.Bind( ref config.Coils, 10 );
      Coil21_30Control.Bind( ref config.Coils, 20 );
      Coil31_40Control.Bind( ref config.Coils, 30 );
      Coil41_50Control.Bind( ref config.Coils, 40 );

      Input1_10Control.Bind( ref config.Inputs, 0 );
      Input11_20Control.Bind( ref config.Inputs, 10 );
      Input21_30Control.Bind( ref config.Inputs, 20 );
      Input31_40Control.Bind( ref config.Inputs, 30 );
      Input41_50Control.Bind( ref config.Inputs, 40 );

      InputRegister1_10Control.Bind( ref config.InputRegisters, 0 );
      InputRegister11_20Control.Bind( ref config.InputRegisters, 10 );
      InputRegister21_30Control.Bind( ref config.InputRegisters, 20 );
      InputRegister31_40Control.Bind( ref config.InputRegisters, 30 );
      InputRegister41_50Control.Bind( ref config.InputRegisters, 40 );

      HoldingRegister1_10Control.Bind( ref config.HoldingRegisters, 0 );
      HoldingRegister11_20Control.Bind( ref config.HoldingRegisters, 10 );
      HoldingRegister21_30Control.Bind( ref config.HoldingRegisters, 20 );
      HoldingRegister31_40Control.Bind( ref config.HoldingRegisters, 30 );
      HoldingRegister41_50Control.Bind( ref config.HoldingRegisters, 40 );

      ThresholdInputRegister1_10Control.Bind( ref config.ThresholdInputRegisters, 0 );
      ThresholdInputRegister11_20Control.Bind( ref config.ThresholdInputRegisters, 10 );
      ThresholdInputRegister21_30Control.Bind( ref config.ThresholdInputRegisters, 20 );
      ThresholdInputRegister31_40Control.Bind( ref config.ThresholdInputRegisters, 30 );
      ThresholdInputRegister41_50Control.Bind( ref config.ThresholdInputRegisters, 40 );

      ThresholdHoldingRegister1_10Control.Bind( ref config.ThresholdHoldingRegisters, 0 );
      ThresholdHoldingRegister11_20Control.Bind( ref config.ThresholdHoldingRegisters, 10 );
      ThresholdHoldingRegister21_30Control.Bind( ref config.ThresholdHoldingRegisters, 20 );
      ThresholdHoldingRegister31_40Control.Bind( ref config.ThresholdHoldingRegisters, 30 );
      ThresholdHoldingRegister41_50Control.Bind( ref config.ThresholdHoldingRegisters, 40 );

      // The poll-timer and connection-status panels get their own config sections and handle their
      // own binding.
      ModBusPollTimersControl.Bind( ref config.PollTimers );
      ModBusConnectionMachineStatusControl.Bind( ref config.ConnectionStatusConfiguration );

      // Re-enabled only after every child has been bound, so all changes before this point stay
      // silent.
      m_ChangeSettingsEventEnableFlag = true;
    }

    /// <summary>
    /// Clears only the five directly bound connection controls; the register grids and panels are
    /// rebound through their own Bind calls.
    /// </summary>
    private void ClearBinding()
    {
      MachineURLTextBox.DataBindings.Clear();
      PortNumericUpDown.DataBindings.Clear();
      HasUnitIDCheckBox.DataBindings.Clear();
      OddAddressingCheckBox.DataBindings.Clear();
      UnitIDNumericUpDown.DataBindings.Clear();
    }
    #endregion

    #region OnSettingsChanged

    /// <summary>
    /// Both conditions are needed: with no subscribers there is no one to notify, and while the
    /// flag is false a load is in progress.
    /// </summary>
    private void OnSettingsChanged() {
      if( SettingsChanged != null && m_ChangeSettingsEventEnableFlag ) {
        SettingsChanged( this, new EventArgs() );
      }
    }

    #endregion

    #region Checkboxes

    /// <summary>
    /// Like the handlers below, it only forwards to OnSettingsChanged, so any control wired to it
    /// reports through the same gate.
    /// </summary>
    private void AnyItemEnableCheckBox_CheckedChanged( object sender, EventArgs e ) {
      OnSettingsChanged();
    }

    #endregion

    #region Combo Boxes

    /// <summary>
    /// The designer wires this to the Port, UnitID and check-box changes, the address text, and the
    /// SettingsChanged event of every register grid and panel.
    /// </summary>
    private void Any_SettingsChanged( object sender, EventArgs e ) {
      OnSettingsChanged();
    }

    #endregion

    #region NumericUpDown

    private void PollTimerNumericUpDown_ValueChanged( object sender, EventArgs e )
    {
      OnSettingsChanged();
    }

    /// <summary>
    /// A key press counts as a change even before the typed value is committed to the control.
    /// </summary>
    private void PollTimerNumericUpDown_KeyPress( object sender, KeyPressEventArgs e )
    {
      OnSettingsChanged();
    }

    #endregion

    /// <summary>
    /// Forwards a property-change notification into the same gated event.
    /// </summary>
    private void PredatorTextBox_PropertyChanged( object sender, System.ComponentModel.PropertyChangedEventArgs e ) {
      OnSettingsChanged();
    }

    private void NumericUpDown_ValueChanged( object sender, EventArgs e )
    {
      OnSettingsChanged();
    }

    /// <summary>
    /// Wired to key presses on the Port and UnitID spinners, so typing marks the settings as
    /// changed before the value is committed.
    /// </summary>
    private void NumericUpDown_KeyPress( object sender, KeyPressEventArgs e )
    {
      OnSettingsChanged();
    }

    /// <summary>
    /// Disposes the designer container when there is one, then lets the base class release the
    /// child controls.
    /// </summary>
    protected override void Dispose( bool disposing )
    {
      if( disposing && ( components != null ) )
      {
        components.Dispose();
      }
      base.Dispose( disposing );
    }

    /// <summary>
    /// Any key press in the address box is reported, including keys that leave the text unchanged.
    /// </summary>
    private void MachineURLTextBox_KeyPress( object sender, KeyPressEventArgs e )
    {
      OnSettingsChanged();
    }

    #region Component Designer generated code

    /// <summary>
    /// Designer-owned container, disposed in Dispose; it stays null in the designer code shown.
    /// </summary>
    private System.ComponentModel.IContainer components = null;

    /// <summary>
    /// Builds the tab set: a Connection tab followed by five tabs of ten entries each for coils,
    /// inputs, input and holding registers, and their threshold variants. It sets Port to 1 to
    /// 65535 with a default of 502, caps UnitID at 255 and leaves it disabled until binding, and
    /// routes each child's SettingsChanged to Any_SettingsChanged.
    /// </summary>
    private void InitializeComponent()
    {
      ModBusTabControl = new System.Windows.Forms.TabControl();
      MachineConnectionTabPage = new System.Windows.Forms.TabPage();
      ModBusTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
      MachineURLLabel = new System.Windows.Forms.Label();
      ModBusConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl();
      MachineURLTextBox = new Predator.GUI.PingAddressBox();
      PortNumericUpDown = new System.Windows.Forms.NumericUpDown();
      label1 = new System.Windows.Forms.Label();
      ModBusPollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl();
      UnitIDNumericUpDown = new System.Windows.Forms.NumericUpDown();
      HasUnitIDCheckBox = new System.Windows.Forms.CheckBox();
      OddAddressingCheckBox = new System.Windows.Forms.CheckBox();
      Coil1To10TabPage = new System.Windows.Forms.TabPage();
      Coil1_10Control = new ModBusRegisterControl();
      Coil11To20TabPage = new System.Windows.Forms.TabPage();
      Coil11_20Control = new ModBusRegisterControl();
      Coil21To30TabPage = new System.Windows.Forms.TabPage();
      Coil21_30Control = new ModBusRegisterControl();
      Coil31To40TabPage = new System.Windows.Forms.TabPage();
      Coil31_40Control = new ModBusRegisterControl();
      Coil41To50TabPage = new System.Windows.Forms.TabPage();
      Coil41_50Control = new ModBusRegisterControl();
      Input1To10TabPage = new System.Windows.Forms.TabPage();
      Input1_10Control = new ModBusRegisterControl();
      Input11To20TabPage = new System.Windows.Forms.TabPage();
      Input11_20Control = new ModBusRegisterControl();
      Input21To30TabPage = new System.Windows.Forms.TabPage();
      Input21_30Control = new ModBusRegisterControl();
      Input31To40TabPage = new System.Windows.Forms.TabPage();
      Input31_40Control = new ModBusRegisterControl();
      Input41To50TabPage = new System.Windows.Forms.TabPage();
      Input41_50Control = new ModBusRegisterControl();
      InputRegister1To10TabPage = new System.Windows.Forms.TabPage();
      InputRegister1_10Control = new ModBusRegisterControl();
      InputRegister11To20TabPage = new System.Windows.Forms.TabPage();
      InputRegister11_20Control = new ModBusRegisterControl();
      InputRegister21To30TabPage = new System.Windows.Forms.TabPage();
      InputRegister21_30Control = new ModBusRegisterControl();
      InputRegister31To40TabPage = new System.Windows.Forms.TabPage();
      InputRegister31_40Control = new ModBusRegisterControl();
      InputRegister41To50TabPage = new System.Windows.Forms.TabPage();
      InputRegister41_50Control = new ModBusRegisterControl();
      HoldingRegister1To10TabPage = new System.Windows.Forms.TabPage();
      HoldingRegister1_10Control = new ModBusRegisterControl();
      HoldingRegister11To20TabPage = new System.Windows.Forms.TabPage();
      HoldingRegister11_20Control = new ModBusRegisterControl();
      HoldingRegister21To30TabPage = new System.Windows.Forms.TabPage();
      HoldingRegister21_30Control = new ModBusRegisterControl();
      HoldingRegister31To40TabPage = new System.Windows.Forms.TabPage();
      HoldingRegister31_40Control = new ModBusRegisterControl();
      HoldingRegister41To50TabPage = new System.Windows.Forms.TabPage();
      HoldingRegister41_50Control = new ModBusRegisterControl();
      ThresholdInputRegister1To10TabPage = new System.Windows.Forms.TabPage();
      ThresholdInputRegister1_10Control = new ModBusThresholdRegisterControl();
      ThresholdInputRegister11To20TabPage = new System.Windows.Forms.TabPage();
      ThresholdInputRegister11_20Control = new ModBusThresholdRegisterControl();
      ThresholdInputRegister21To30TabPage = new System.Windows.Forms.TabPage();
      ThresholdInputRegister21_30Control = new ModBusThresholdRegisterControl();
      ThresholdInputRegister31To40TabPage = new System.Windows.Forms.TabPage();
      ThresholdInputRegister31_40Control = new ModBusThresholdRegisterControl();
      ThresholdInputRegister41To50TabPage = new System.Windows.Forms.TabPage();
      ThresholdInputRegister41_50Control = new ModBusThresholdRegisterControl();
      ThresholdHoldingRegister1To10TabPage = new System.Windows.Forms.TabPage();
      ThresholdHoldingRegister11To20TabPage = new System.Windows.Forms.TabPage();
      ThresholdHoldingRegister21To30TabPage = new System.Windows.Forms.TabPage();
      ThresholdHoldingRegister31To40TabPage = new System.Windows.Forms.TabPage();
      ThresholdHoldingRegister41To50TabPage = new System.Windows.Forms.TabPage();
      ThresholdHoldingRegister1_10Control = new ModBusThresholdRegisterControl();
      ThresholdHoldingRegister11_20Control = new ModBusThresholdRegisterControl();
      ThresholdHoldingRegister21_30Control = new ModBusThresholdRegisterControl();
      ThresholdHoldingRegister31_40Control = new ModBusThresholdRegisterControl();
      ThresholdHoldingRegister41_50Control = new ModBusThresholdRegisterControl();
      ModBusTabControl.SuspendLayout();
      MachineConnectionTabPage.SuspendLayout();
      ModBusTableLayoutPanel.SuspendLayout();
      ( (System.ComponentModel.ISupportInitialize)( PortNumericUpDown ) ).BeginInit();
      ( (System.ComponentModel.ISupportInitialize)( UnitIDNumericUpDown ) ).BeginInit();
      Coil1To10TabPage.SuspendLayout();
      Coil11To20TabPage.SuspendLayout();
      Coil21To30TabPage.SuspendLayout();
      Coil31To40TabPage.SuspendLayout();
      Coil41To50TabPage.SuspendLayout();
      Input1To10TabPage.SuspendLayout();
      Input11To20TabPage.SuspendLayout();
      Input21To30TabPage.SuspendLayout();
      Input31To40TabPage.SuspendLayout();
      Input41To50TabPage.SuspendLayout();
      InputRegister1To10TabPage.SuspendLayout();
      InputRegister11To20TabPage.SuspendLayout();
      InputRegister21To30TabPage.SuspendLayout();
      InputRegister31To40TabPage.SuspendLayout();
      InputRegister41To50TabPage.SuspendLayout();
      HoldingRegister1To10TabPage.SuspendLayout();
      HoldingRegister11To20TabPage.SuspendLayout();
      HoldingRegister21To30TabPage.SuspendLayout();
      HoldingRegister31To40TabPage.SuspendLayout();
      HoldingRegister41To50TabPage.SuspendLayout();
      ThresholdInputRegister1To10TabPage.SuspendLayout();
      ThresholdInputRegister11To20TabPage.SuspendLayout();
      ThresholdInputRegister21To30TabPage.SuspendLayout();
      ThresholdInputRegister31To40TabPage.SuspendLayout();
      ThresholdInputRegister41To50TabPage.SuspendLayout();
      ThresholdHoldingRegister1To10TabPage.SuspendLayout();
      ThresholdHoldingRegister11To20TabPage.SuspendLayout();
      ThresholdHoldingRegister21To30TabPage.SuspendLayout();
      ThresholdHoldingRegister31To40TabPage.SuspendLayout();
      ThresholdHoldingRegister41To50TabPage.SuspendLayout();
      this.SuspendLayout();
      // 
      // ModBusTabControl
      // 
      ModBusTabControl.Controls.Add( MachineConnectionTabPage );
      ModBusTabControl.Controls.Add( Coil1To10TabPage );
      ModBusTabControl.Controls.Add( Coil11To20TabPage );
      ModBusTabControl.Controls.Add( Coil21To30TabPage );
      ModBusTabControl.Controls.Add( Coil31To40TabPage );
      ModBusTabControl.Controls.Add( Coil41To50TabPage );
      ModBusTabControl.Controls.Add( Input1To10TabPage );
      ModBusTabControl.Controls.Add( Input11To20TabPage );
      ModBusTabControl.Controls.Add( Input21To30TabPage );
      ModBusTabControl.Controls.Add( Input31To40TabPage );
      ModBusTabControl.Controls.Add( Input41To50TabPage );
      ModBusTabControl.Controls.Add( InputRegister1To10TabPage );
      ModBusTabControl.Controls.Add( InputRegister11To20TabPage );
      ModBusTabControl.Controls.Add( InputRegister21To30TabPage );
      ModBusTabControl.Controls.Add( InputRegister31To40TabPage );
      ModBusTabControl.Controls.Add( InputRegister41To50TabPage );
      ModBusTabControl.Controls.Add( HoldingRegister1To10TabPage );
      ModBusTabControl.Controls.Add( HoldingRegister11To20TabPage );
      ModBusTabControl.Controls.Add( HoldingRegister21To30TabPage );
      ModBusTabControl.Controls.Add( HoldingRegister31To40TabPage );
      ModBusTabControl.Controls.Add( HoldingRegister41To50TabPage );
      ModBusTabControl.Controls.Add( ThresholdInputRegister1To10TabPage );
      ModBusTabControl.Controls.Add( ThresholdInputRegister11To20TabPage );
      ModBusTabControl.Controls.Add( ThresholdInputRegister21To30TabPage );
      ModBusTabControl.Controls.Add( ThresholdInputRegister31To40TabPage );
      ModBusTabControl.Controls.Add( ThresholdInputRegister41To50TabPage );
      ModBusTabControl.Controls.Add( ThresholdHoldingRegister1To10TabPage );
      ModBusTabControl.Controls.Add( ThresholdHoldingRegister11To20TabPage );
      ModBusTabControl.Controls.Add( ThresholdHoldingRegister21To30TabPage );
      ModBusTabControl.Controls.Add( ThresholdHoldingRegister31To40TabPage );
      ModBusTabControl.Controls.Add( ThresholdHoldingRegister41To50TabPage );
      ModBusTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
      ModBusTabControl.Location = new System.Drawing.Point( 0, 0 );
      ModBusTabControl.Margin = new System.Windows.Forms.Padding( 0 );
      ModBusTabControl.Name = "ModBusTabControl";
      ModBusTabControl.SelectedIndex = 0;
      ModBusTabControl.Size = new System.Drawing.Size( 1156, 981 );
      ModBusTabControl.TabIndex = 0;
      // 
      // MachineConnectionTabPage
      // 
      MachineConnectionTabPage.BackColor = System.Drawing.SystemColors.Control;
      MachineConnectionTabPage.Controls.Add( ModBusTableLayoutPanel );
      MachineConnectionTabPage.Location = new System.Drawing.Point( 8, 39 );
      MachineConnectionTabPage.Margin = new System.Windows.Forms.Padding( 0 );
      MachineConnectionTabPage.Name = "MachineConnectionTabPage";
      MachineConnectionTabPage.Size = new System.Drawing.Size( 1140, 934 );
      MachineConnectionTabPage.TabIndex = 0;
      MachineConnectionTabPage.Text = "Connection";
      // 
      // ModBusTableLayoutPanel
      // 
      ModBusTableLayoutPanel.ColumnCount = 5;
      ModBusTableLayoutPanel.ColumnStyles.Add( new System.Windows.Forms.ColumnStyle( System.Windows.Forms.SizeType.Absolute, 250F ) );
      ModBusTableLayoutPanel.ColumnStyles.Add( new System.Windows.Forms.ColumnStyle( System.Windows.Forms.SizeType.Percent, 25F ) );
      ModBusTableLayoutPanel.ColumnStyles.Add( new System.Windows.Forms.ColumnStyle( System.Windows.Forms.SizeType.Percent, 25F ) );
      ModBusTableLayoutPanel.ColumnStyles.Add( new System.Windows.Forms.ColumnStyle( System.Windows.Forms.SizeType.Percent, 25F ) );
      ModBusTableLayoutPanel.ColumnStyles.Add( new System.Windows.Forms.ColumnStyle( System.Windows.Forms.SizeType.Percent, 25F ) );
      ModBusTableLayoutPanel.Controls.Add( MachineURLLabel, 0, 1 );
      ModBusTableLayoutPanel.Controls.Add( ModBusConnectionMachineStatusControl, 0, 8 );
      ModBusTableLayoutPanel.Controls.Add( MachineURLTextBox, 1, 1 );
      ModBusTableLayoutPanel.Controls.Add( PortNumericUpDown, 4, 2 );
      ModBusTableLayoutPanel.Controls.Add( label1, 3, 2 );
      ModBusTableLayoutPanel.Controls.Add( ModBusPollTimersControl, 0, 2 );
      ModBusTableLayoutPanel.Controls.Add( UnitIDNumericUpDown, 4, 4 );
      ModBusTableLayoutPanel.Controls.Add( HasUnitIDCheckBox, 3, 4 );
      ModBusTableLayoutPanel.Controls.Add( OddAddressingCheckBox, 3, 5 );
      ModBusTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
      ModBusTableLayoutPanel.Location = new System.Drawing.Point( 0, 0 );
      ModBusTableLayoutPanel.Margin = new System.Windows.Forms.Padding( 0 );
      ModBusTableLayoutPanel.Name = "ModBusTableLayoutPanel";
      ModBusTableLayoutPanel.RowCount = 10;
      ModBusTableLayoutPanel.RowStyles.Add( new System.Windows.Forms.RowStyle( System.Windows.Forms.SizeType.Absolute, 38F ) );
      ModBusTableLayoutPanel.RowStyles.Add( new System.Windows.Forms.RowStyle() );
      ModBusTableLayoutPanel.RowStyles.Add( new System.Windows.Forms.RowStyle() );
      ModBusTableLayoutPanel.RowStyles.Add( new System.Windows.Forms.RowStyle( System.Windows.Forms.SizeType.Absolute, 38F ) );
      ModBusTableLayoutPanel.RowStyles.Add( new System.Windows.Forms.RowStyle() );
      ModBusTableLayoutPanel.RowStyles.Add( new System.Windows.Forms.RowStyle() );
      ModBusTableLayoutPanel.RowStyles.Add( new System.Windows.Forms.RowStyle( System.Windows.Forms.SizeType.Absolute, 70F ) );
      ModBusTableLayoutPanel.RowStyles.Add( new System.Windows.Forms.RowStyle( System.Windows.Forms.SizeType.Absolute, 38F ) );
      ModBusTableLayoutPanel.RowStyles.Add( new System.Windows.Forms.RowStyle() );
      ModBusTableLayoutPanel.RowStyles.Add( new System.Windows.Forms.RowStyle( System.Windows.Forms.SizeType.Absolute, 38F ) );
      ModBusTableLayoutPanel.Size = new System.Drawing.Size( 1140, 934 );
      ModBusTableLayoutPanel.TabIndex = 0;
      // 
      // MachineURLLabel
      // 
      MachineURLLabel.Dock = System.Windows.Forms.DockStyle.Fill;
      MachineURLLabel.Location = new System.Drawing.Point( 6, 38 );
      MachineURLLabel.Margin = new System.Windows.Forms.Padding( 6, 0, 6, 0 );
      MachineURLLabel.Name = "MachineURLLabel";
      MachineURLLabel.Size = new System.Drawing.Size( 238, 50 );
      MachineURLLabel.TabIndex = 0;
      MachineURLLabel.Text = "Device Address";
      MachineURLLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      // 
      // ModBusConnectionMachineStatusControl
      // 
      ModBusTableLayoutPanel.SetColumnSpan( ModBusConnectionMachineStatusControl, 5 );
      ModBusConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
      ModBusConnectionMachineStatusControl.Location = new System.Drawing.Point( 0, 353 );
      ModBusConnectionMachineStatusControl.Margin = new System.Windows.Forms.Padding( 0 );
      ModBusConnectionMachineStatusControl.Name = "ModBusConnectionMachineStatusControl";
      ModBusConnectionMachineStatusControl.ShowUnavailable = false;
      ModBusConnectionMachineStatusControl.Size = new System.Drawing.Size( 1140, 754 );
      ModBusConnectionMachineStatusControl.TabIndex = 4;
      ModBusConnectionMachineStatusControl.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // MachineURLTextBox
      // 
      MachineURLTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
      ModBusTableLayoutPanel.SetColumnSpan( MachineURLTextBox, 4 );
      MachineURLTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
      MachineURLTextBox.Location = new System.Drawing.Point( 256, 44 );
      MachineURLTextBox.Margin = new System.Windows.Forms.Padding( 6 );
      MachineURLTextBox.Multiline = false;
      MachineURLTextBox.Name = "MachineURLTextBox";
      MachineURLTextBox.Size = new System.Drawing.Size( 878, 38 );
      MachineURLTextBox.TabIndex = 1;
      ( (System.Windows.Forms.UserControl)MachineURLTextBox ).TextChanged += new System.EventHandler( Any_SettingsChanged );
      MachineURLTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler( MachineURLTextBox_KeyPress );
      // 
      // PortNumericUpDown
      // 
      PortNumericUpDown.Dock = System.Windows.Forms.DockStyle.Fill;
      PortNumericUpDown.Location = new System.Drawing.Point( 922, 94 );
      PortNumericUpDown.Margin = new System.Windows.Forms.Padding( 6 );
      PortNumericUpDown.Maximum = new decimal( new int[] { 65535, 0, 0, 0 } );
      PortNumericUpDown.Minimum = new decimal( new int[] { 1, 0, 0, 0 } );
      PortNumericUpDown.Name = "PortNumericUpDown";
      PortNumericUpDown.Size = new System.Drawing.Size( 212, 31 );
      PortNumericUpDown.TabIndex = 6;
      PortNumericUpDown.Value = new decimal( new int[] { 502, 0, 0, 0 } );
      PortNumericUpDown.ValueChanged += new System.EventHandler( Any_SettingsChanged );
      PortNumericUpDown.KeyPress += new System.Windows.Forms.KeyPressEventHandler( NumericUpDown_KeyPress );
      // 
      // label1
      // 
      label1.AutoSize = true;
      label1.Dock = System.Windows.Forms.DockStyle.Fill;
      label1.Location = new System.Drawing.Point( 700, 88 );
      label1.Margin = new System.Windows.Forms.Padding( 6, 0, 6, 0 );
      label1.Name = "label1";
      label1.Size = new System.Drawing.Size( 210, 43 );
      label1.TabIndex = 7;
      label1.Text = "Port";
      label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      // 
      // ModBusPollTimersControl
      // 
      ModBusTableLayoutPanel.SetColumnSpan( ModBusPollTimersControl, 3 );
      ModBusPollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
      ModBusPollTimersControl.Location = new System.Drawing.Point( 0, 88 );
      ModBusPollTimersControl.Margin = new System.Windows.Forms.Padding( 0 );
      ModBusPollTimersControl.Name = "ModBusPollTimersControl";
      ModBusTableLayoutPanel.SetRowSpan( ModBusPollTimersControl, 5 );
      ModBusPollTimersControl.ShowTimeout = true;
      ModBusPollTimersControl.Size = new System.Drawing.Size( 694, 227 );
      ModBusPollTimersControl.TabIndex = 8;
      ModBusPollTimersControl.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // UnitIDNumericUpDown
      // 
      UnitIDNumericUpDown.Dock = System.Windows.Forms.DockStyle.Fill;
      UnitIDNumericUpDown.Enabled = false;
      UnitIDNumericUpDown.Location = new System.Drawing.Point( 919, 172 );
      UnitIDNumericUpDown.Maximum = new decimal( new int[] { 255, 0, 0, 0 } );
      UnitIDNumericUpDown.Name = "UnitIDNumericUpDown";
      UnitIDNumericUpDown.Size = new System.Drawing.Size( 218, 31 );
      UnitIDNumericUpDown.TabIndex = 10;
      UnitIDNumericUpDown.ValueChanged += new System.EventHandler( Any_SettingsChanged );
      UnitIDNumericUpDown.KeyPress += new System.Windows.Forms.KeyPressEventHandler( NumericUpDown_KeyPress );
      // 
      // HasUnitIDCheckBox
      // 
      HasUnitIDCheckBox.AutoSize = true;
      HasUnitIDCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
      HasUnitIDCheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
      HasUnitIDCheckBox.Location = new System.Drawing.Point( 697, 172 );
      HasUnitIDCheckBox.Name = "HasUnitIDCheckBox";
      HasUnitIDCheckBox.Size = new System.Drawing.Size( 216, 31 );
      HasUnitIDCheckBox.TabIndex = 9;
      HasUnitIDCheckBox.Text = "UnitID";
      HasUnitIDCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      HasUnitIDCheckBox.UseVisualStyleBackColor = true;
      HasUnitIDCheckBox.CheckedChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // OddAddressingCheckBox
      // 
      OddAddressingCheckBox.AutoSize = true;
      OddAddressingCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
      OddAddressingCheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
      OddAddressingCheckBox.Location = new System.Drawing.Point( 697, 209 );
      OddAddressingCheckBox.Name = "OddAddressingCheckBox";
      OddAddressingCheckBox.Size = new System.Drawing.Size( 216, 33 );
      OddAddressingCheckBox.TabIndex = 11;
      OddAddressingCheckBox.Text = "Odd Addressing";
      OddAddressingCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      OddAddressingCheckBox.UseVisualStyleBackColor = true;
      OddAddressingCheckBox.CheckedChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // Coil1To10TabPage
      // 
      Coil1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
      Coil1To10TabPage.Controls.Add( Coil1_10Control );
      Coil1To10TabPage.Location = new System.Drawing.Point( 8, 39 );
      Coil1To10TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      Coil1To10TabPage.Name = "Coil1To10TabPage";
      Coil1To10TabPage.Size = new System.Drawing.Size( 1140, 934 );
      Coil1To10TabPage.TabIndex = 1;
      Coil1To10TabPage.Text = "Coil 1 - 10";
      // 
      // Coil1_10Control
      // 
      Coil1_10Control.Dock = System.Windows.Forms.DockStyle.Fill;
      Coil1_10Control.EndColumnTitle = "Low";
      Coil1_10Control.Location = new System.Drawing.Point( 0, 0 );
      Coil1_10Control.Margin = new System.Windows.Forms.Padding( 12 );
      Coil1_10Control.Name = "Coil1_10Control";
      Coil1_10Control.RowLabels.AddRange( new string[] {
        "1st Coil",
        "2nd Coil",
        "3rd Coil",
        "4th Coil",
        "5th Coil",
        "6th Coil",
        "7th Coil",
        "8th Coil",
        "9th Coil",
        "10th Coil"} );
      Coil1_10Control.Size = new System.Drawing.Size( 1140, 934 );
      Coil1_10Control.StartColumnTitle = "High";
      Coil1_10Control.TabIndex = 0;
      Coil1_10Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // Coil11To20TabPage
      // 
      Coil11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
      Coil11To20TabPage.Controls.Add( Coil11_20Control );
      Coil11To20TabPage.Location = new System.Drawing.Point( 8, 39 );
      Coil11To20TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      Coil11To20TabPage.Name = "Coil11To20TabPage";
      Coil11To20TabPage.Size = new System.Drawing.Size( 1140, 934 );
      Coil11To20TabPage.TabIndex = 2;
      Coil11To20TabPage.Text = "Coil 11 - 20";
      // 
      // Coil11_20Control
      // 
      Coil11_20Control.Dock = System.Windows.Forms.DockStyle.Fill;
      Coil11_20Control.EndColumnTitle = "Low";
      Coil11_20Control.Location = new System.Drawing.Point( 0, 0 );
      Coil11_20Control.Margin = new System.Windows.Forms.Padding( 12 );
      Coil11_20Control.Name = "Coil11_20Control";
      Coil11_20Control.RowLabels.AddRange( new string[] {
        "11th Coil",
        "12th Coil",
        "13th Coil",
        "14th Coil",
        "15th Coil",
        "16th Coil",
        "17th Coil",
        "18th Coil",
        "19th Coil",
        "20th Coil"} );
      Coil11_20Control.Size = new System.Drawing.Size( 1140, 934 );
      Coil11_20Control.StartColumnTitle = "High";
      Coil11_20Control.TabIndex = 0;
      Coil11_20Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // Coil21To30TabPage
      // 
      Coil21To30TabPage.Controls.Add( Coil21_30Control );
      Coil21To30TabPage.Location = new System.Drawing.Point( 8, 39 );
      Coil21To30TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      Coil21To30TabPage.Name = "Coil21To30TabPage";
      Coil21To30TabPage.Size = new System.Drawing.Size( 1140, 934 );
      Coil21To30TabPage.TabIndex = 5;
      Coil21To30TabPage.Text = "Coil 21 - 30";
      // 
      // Coil21_30Control
      // 
      Coil21_30Control.Dock = System.Windows.Forms.DockStyle.Fill;
      Coil21_30Control.EndColumnTitle = "Low";
      Coil21_30Control.Location = new System.Drawing.Point( 0, 0 );
      Coil21_30Control.Margin = new System.Windows.Forms.Padding( 12 );
      Coil21_30Control.Name = "Coil21_30Control";
      Coil21_30Control.RowLabels.AddRange( new string[] {
        "21st Coil",
        "22nd Coil",
        "23rd Coil",
        "24th Coil",
        "25th Coil",
        "26th Coil",
        "27th Coil",
        "28th Coil",
        "29th Coil",
        "30th Coil"} );
      Coil21_30Control.Size = new System.Drawing.Size( 1140, 934 );
      Coil21_30Control.StartColumnTitle = "High";
      Coil21_30Control.TabIndex = 0;
      Coil21_30Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // Coil31To40TabPage
      // 
      Coil31To40TabPage.Controls.Add( Coil31_40Control );
      Coil31To40TabPage.Location = new System.Drawing.Point( 8, 39 );
      Coil31To40TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      Coil31To40TabPage.Name = "Coil31To40TabPage";
      Coil31To40TabPage.Size = new System.Drawing.Size( 1140, 934 );
      Coil31To40TabPage.TabIndex = 6;
      Coil31To40TabPage.Text = "Coil 31 - 40";
      // 
      // Coil31_40Control
      // 
      Coil31_40Control.Dock = System.Windows.Forms.DockStyle.Fill;
      Coil31_40Control.EndColumnTitle = "Low";
      Coil31_40Control.Location = new System.Drawing.Point( 0, 0 );
      Coil31_40Control.Margin = new System.Windows.Forms.Padding( 12 );
      Coil31_40Control.Name = "Coil31_40Control";
      Coil31_40Control.RowLabels.AddRange( new string[] {
        "31st Coil",
        "32nd Coil",
        "33rd Coil",
        "34th Coil",
        "35th Coil",
        "36th Coil",
        "37th Coil",
        "38th Coil",
        "39th Coil",
        "40th Coil"} );
      Coil31_40Control.Size = new System.Drawing.Size( 1140, 934 );
      Coil31_40Control.StartColumnTitle = "High";
      Coil31_40Control.TabIndex = 0;
      Coil31_40Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // Coil41To50TabPage
      // 
      Coil41To50TabPage.Controls.Add( Coil41_50Control );
      Coil41To50TabPage.Location = new System.Drawing.Point( 8, 39 );
      Coil41To50TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      Coil41To50TabPage.Name = "Coil41To50TabPage";
      Coil41To50TabPage.Size = new System.Drawing.Size( 1140, 934 );
      Coil41To50TabPage.TabIndex = 7;
      Coil41To50TabPage.Text = "Coil 41 - 50";
      // 
      // Coil41_50Control
      // 
      Coil41_50Control.Dock = System.Windows.Forms.DockStyle.Fill;
      Coil41_50Control.EndColumnTitle = "Low";
      Coil41_50Control.Location = new System.Drawing.Point( 0, 0 );
      Coil41_50Control.Margin = new System.Windows.Forms.Padding( 12 );
      Coil41_50Control.Name = "Coil41_50Control";
      Coil41_50Control.RowLabels.AddRange( new string[] {
        "41st Coil",
        "42nd Coil",
        "43rd Coil",
        "44th Coil",
        "45th Coil",
        "46th Coil",
        "47th Coil",
        "48th Coil",
        "49th Coil",
        "50th Coil"} );
      Coil41_50Control.Size = new System.Drawing.Size( 1140, 934 );
      Coil41_50Control.StartColumnTitle = "High";
      Coil41_50Control.TabIndex = 0;
      Coil41_50Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // Input1To10TabPage
      // 
      Input1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
      Input1To10TabPage.Controls.Add( Input1_10Control );
      Input1To10TabPage.Location = new System.Drawing.Point( 8, 39 );
      Input1To10TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      Input1To10TabPage.Name = "Input1To10TabPage";
      Input1To10TabPage.Size = new System.Drawing.Size( 1140, 934 );
      Input1To10TabPage.TabIndex = 3;
      Input1To10TabPage.Text = "Input 1 - 10";
      // 
      // Input1_10Control
      // 
      Input1_10Control.Dock = System.Windows.Forms.DockStyle.Fill;
      Input1_10Control.EndColumnTitle = "Low";
      Input1_10Control.Location = new System.Drawing.Point( 0, 0 );
      Input1_10Control.Margin = new System.Windows.Forms.Padding( 12 );
      Input1_10Control.Name = "Input1_10Control";
      Input1_10Control.RowLabels.AddRange( new string[] {
        "1st Input",
        "2nd Input",
        "3rd Input",
        "4th Input",
        "5th Input",
        "6th Input",
        "7th Input",
        "8th Input",
        "9th Input",
        "10th Input"} );
      Input1_10Control.Size = new System.Drawing.Size( 1140, 934 );
      Input1_10Control.StartColumnTitle = "High";
      Input1_10Control.TabIndex = 0;
      Input1_10Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // Input11To20TabPage
      // 
      Input11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
      Input11To20TabPage.Controls.Add( Input11_20Control );
      Input11To20TabPage.Location = new System.Drawing.Point( 8, 39 );
      Input11To20TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      Input11To20TabPage.Name = "Input11To20TabPage";
      Input11To20TabPage.Size = new System.Drawing.Size( 1140, 934 );
      Input11To20TabPage.TabIndex = 4;
      Input11To20TabPage.Text = "Input 11 - 20";
      // 
      // Input11_20Control
      // 
      Input11_20Control.Dock = System.Windows.Forms.DockStyle.Fill;
      Input11_20Control.EndColumnTitle = "Low";
      Input11_20Control.Location = new System.Drawing.Point( 0, 0 );
      Input11_20Control.Margin = new System.Windows.Forms.Padding( 12 );
      Input11_20Control.Name = "Input11_20Control";
      Input11_20Control.RowLabels.AddRange( new string[] {
        "11th Input",
        "12th Input",
        "13th Input",
        "14th Input",
        "15th Input",
        "16th Input",
        "17th Input",
        "18th Input",
        "19th Input",
        "20th Input"} );
      Input11_20Control.Size = new System.Drawing.Size( 1140, 934 );
      Input11_20Control.StartColumnTitle = "High";
      Input11_20Control.TabIndex = 0;
      Input11_20Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // Input21To30TabPage
      // 
      Input21To30TabPage.Controls.Add( Input21_30Control );
      Input21To30TabPage.Location = new System.Drawing.Point( 8, 39 );
      Input21To30TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      Input21To30TabPage.Name = "Input21To30TabPage";
      Input21To30TabPage.Size = new System.Drawing.Size( 1140, 934 );
      Input21To30TabPage.TabIndex = 8;
      Input21To30TabPage.Text = "Input 21 - 30";
      // 
      // Input21_30Control
      // 
      Input21_30Control.Dock = System.Windows.Forms.DockStyle.Fill;
      Input21_30Control.EndColumnTitle = "Low";
      Input21_30Control.Location = new System.Drawing.Point( 0, 0 );
      Input21_30Control.Margin = new System.Windows.Forms.Padding( 12 );
      Input21_30Control.Name = "Input21_30Control";
      Input21_30Control.RowLabels.AddRange( new string[] {
        "21st Input",
        "22nd Input",
        "23rd Input",
        "24th Input",
        "25th Input",
        "26th Input",
        "27th Input",
        "28th Input",
        "29th Input",
        "30th Input"} );
      Input21_30Control.Size = new System.Drawing.Size( 1140, 934 );
      Input21_30Control.StartColumnTitle = "High";
      Input21_30Control.TabIndex = 0;
      Input21_30Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // Input31To40TabPage
      // 
      Input31To40TabPage.Controls.Add( Input31_40Control );
      Input31To40TabPage.Location = new System.Drawing.Point( 8, 39 );
      Input31To40TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      Input31To40TabPage.Name = "Input31To40TabPage";
      Input31To40TabPage.Size = new System.Drawing.Size( 1140, 934 );
      Input31To40TabPage.TabIndex = 9;
      Input31To40TabPage.Text = "Input 31 - 40";
      // 
      // Input31_40Control
      // 
      Input31_40Control.Dock = System.Windows.Forms.DockStyle.Fill;
      Input31_40Control.EndColumnTitle = "Low";
      Input31_40Control.Location = new System.Drawing.Point( 0, 0 );
      Input31_40Control.Margin = new System.Windows.Forms.Padding( 12 );
      Input31_40Control.Name = "Input31_40Control";
      Input31_40Control.RowLabels.AddRange( new string[] {
        "31st Input",
        "32nd Input",
        "33rd Input",
        "34th Input",
        "35th Input",
        "36th Input",
        "37th Input",
        "38th Input",
        "39th Input",
        "40th Input"} );
      Input31_40Control.Size = new System.Drawing.Size( 1140, 934 );
      Input31_40Control.StartColumnTitle = "High";
      Input31_40Control.TabIndex = 0;
      Input31_40Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // Input41To50TabPage
      // 
      Input41To50TabPage.Controls.Add( Input41_50Control );
      Input41To50TabPage.Location = new System.Drawing.Point( 8, 39 );
      Input41To50TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      Input41To50TabPage.Name = "Input41To50TabPage";
      Input41To50TabPage.Size = new System.Drawing.Size( 1140, 934 );
      Input41To50TabPage.TabIndex = 10;
      Input41To50TabPage.Text = "Input 41 - 50";
      // 
      // Input41_50Control
      // 
      Input41_50Control.Dock = System.Windows.Forms.DockStyle.Fill;
      Input41_50Control.EndColumnTitle = "Low";
      Input41_50Control.Location = new System.Drawing.Point( 0, 0 );
      Input41_50Control.Margin = new System.Windows.Forms.Padding( 12 );
      Input41_50Control.Name = "Input41_50Control";
      Input41_50Control.RowLabels.AddRange( new string[] {
        "41st Input",
        "42nd Input",
        "43rd Input",
        "44th Input",
        "45th Input",
        "46th Input",
        "47th Input",
        "48th Input",
        "49th Input",
        "50th Input"} );
      Input41_50Control.Size = new System.Drawing.Size( 1140, 934 );
      Input41_50Control.StartColumnTitle = "High";
      Input41_50Control.TabIndex = 0;
      Input41_50Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // InputRegister1To10TabPage
      // 
      InputRegister1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
      InputRegister1To10TabPage.Controls.Add( InputRegister1_10Control );
      InputRegister1To10TabPage.Location = new System.Drawing.Point( 8, 39 );
      InputRegister1To10TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      InputRegister1To10TabPage.Name = "InputRegister1To10TabPage";
      InputRegister1To10TabPage.Size = new System.Drawing.Size( 1140, 934 );
      InputRegister1To10TabPage.TabIndex = 11;
      InputRegister1To10TabPage.Text = "Input Register 1 - 10";
      // 
      // InputRegister1_10Control
      // 
      InputRegister1_10Control.DisplayReadType = true;
      InputRegister1_10Control.Dock = System.Windows.Forms.DockStyle.Fill;
      InputRegister1_10Control.Location = new System.Drawing.Point( 0, 0 );
      InputRegister1_10Control.Margin = new System.Windows.Forms.Padding( 0 );
      InputRegister1_10Control.Name = "InputRegister1_10Control";
      InputRegister1_10Control.RowLabels.AddRange( new string[] {
        "1st Input Register",
        "2nd Input Register",
        "3rd Input Register",
        "4th Input Register",
        "5th Input Register",
        "6th Input Register",
        "7th Input Register",
        "8th Input Register",
        "9th Input Register",
        "10th Input Register"} );
      InputRegister1_10Control.Size = new System.Drawing.Size( 1140, 934 );
      InputRegister1_10Control.TabIndex = 0;
      InputRegister1_10Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // InputRegister11To20TabPage
      // 
      InputRegister11To20TabPage.Controls.Add( InputRegister11_20Control );
      InputRegister11To20TabPage.Location = new System.Drawing.Point( 8, 39 );
      InputRegister11To20TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      InputRegister11To20TabPage.Name = "InputRegister11To20TabPage";
      InputRegister11To20TabPage.Size = new System.Drawing.Size( 1140, 934 );
      InputRegister11To20TabPage.TabIndex = 12;
      InputRegister11To20TabPage.Text = "Input Register 11 - 20";
      // 
      // InputRegister11_20Control
      // 
      InputRegister11_20Control.DisplayReadType = true;
      InputRegister11_20Control.Dock = System.Windows.Forms.DockStyle.Fill;
      InputRegister11_20Control.Location = new System.Drawing.Point( 0, 0 );
      InputRegister11_20Control.Margin = new System.Windows.Forms.Padding( 0 );
      InputRegister11_20Control.Name = "InputRegister11_20Control";
      InputRegister11_20Control.RowLabels.AddRange( new string[] {
        "11th Input Register",
        "12th Input Register",
        "13th Input Register",
        "14th Input Register",
        "15th Input Register",
        "16th Input Register",
        "17th Input Register",
        "18th Input Register",
        "19th Input Register",
        "20th Input Register"} );
      InputRegister11_20Control.Size = new System.Drawing.Size( 1140, 934 );
      InputRegister11_20Control.TabIndex = 0;
      InputRegister11_20Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // InputRegister21To30TabPage
      // 
      InputRegister21To30TabPage.Controls.Add( InputRegister21_30Control );
      InputRegister21To30TabPage.Location = new System.Drawing.Point( 8, 39 );
      InputRegister21To30TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      InputRegister21To30TabPage.Name = "InputRegister21To30TabPage";
      InputRegister21To30TabPage.Size = new System.Drawing.Size( 1140, 934 );
      InputRegister21To30TabPage.TabIndex = 13;
      InputRegister21To30TabPage.Text = "Input Register 21 - 30";
      // 
      // InputRegister21_30Control
      // 
      InputRegister21_30Control.DisplayReadType = true;
      InputRegister21_30Control.Dock = System.Windows.Forms.DockStyle.Fill;
      InputRegister21_30Control.Location = new System.Drawing.Point( 0, 0 );
      InputRegister21_30Control.Margin = new System.Windows.Forms.Padding( 0 );
      InputRegister21_30Control.Name = "InputRegister21_30Control";
      InputRegister21_30Control.RowLabels.AddRange( new string[] {
        "21st Input Register",
        "22nd Input Register",
        "23rd Input Register",
        "24th Input Register",
        "25th Input Register",
        "26th Input Register",
        "27th Input Register",
        "28th Input Register",
        "29th Input Register",
        "30th Input Register"} );
      InputRegister21_30Control.Size = new System.Drawing.Size( 1140, 934 );
      InputRegister21_30Control.TabIndex = 0;
      InputRegister21_30Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // InputRegister31To40TabPage
      // 
      InputRegister31To40TabPage.Controls.Add( InputRegister31_40Control );
      InputRegister31To40TabPage.Location = new System.Drawing.Point( 8, 39 );
      InputRegister31To40TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      InputRegister31To40TabPage.Name = "InputRegister31To40TabPage";
      InputRegister31To40TabPage.Size = new System.Drawing.Size( 1140, 934 );
      InputRegister31To40TabPage.TabIndex = 14;
      InputRegister31To40TabPage.Text = "Input Register 31 - 40";
      // 
      // InputRegister31_40Control
      // 
      InputRegister31_40Control.DisplayReadType = true;
      InputRegister31_40Control.Dock = System.Windows.Forms.DockStyle.Fill;
      InputRegister31_40Control.Location = new System.Drawing.Point( 0, 0 );
      InputRegister31_40Control.Margin = new System.Windows.Forms.Padding( 0 );
      InputRegister31_40Control.Name = "InputRegister31_40Control";
      InputRegister31_40Control.RowLabels.AddRange( new string[] {
        "31st Input Register",
        "32nd Input Register",
        "33rd Input Register",
        "34th Input Register",
        "35th Input Register",
        "36th Input Register",
        "37th Input Register",
        "38th Input Register",
        "39th Input Register",
        "40th Input Register"} );
      InputRegister31_40Control.Size = new System.Drawing.Size( 1140, 934 );
      InputRegister31_40Control.TabIndex = 0;
      InputRegister31_40Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // InputRegister41To50TabPage
      // 
      InputRegister41To50TabPage.Controls.Add( InputRegister41_50Control );
      InputRegister41To50TabPage.Location = new System.Drawing.Point( 8, 39 );
      InputRegister41To50TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      InputRegister41To50TabPage.Name = "InputRegister41To50TabPage";
      InputRegister41To50TabPage.Size = new System.Drawing.Size( 1140, 934 );
      InputRegister41To50TabPage.TabIndex = 15;
      InputRegister41To50TabPage.Text = "Input Register 41 - 50";
      // 
      // InputRegister41_50Control
      // 
      InputRegister41_50Control.DisplayReadType = true;
      InputRegister41_50Control.Dock = System.Windows.Forms.DockStyle.Fill;
      InputRegister41_50Control.Location = new System.Drawing.Point( 0, 0 );
      InputRegister41_50Control.Margin = new System.Windows.Forms.Padding( 0 );
      InputRegister41_50Control.Name = "InputRegister41_50Control";
      InputRegister41_50Control.RowLabels.AddRange( new string[] {
        "41st Input Register",
        "42nd Input Register",
        "43rd Input Register",
        "44th Input Register",
        "45th Input Register",
        "46th Input Register",
        "47th Input Register",
        "48th Input Register",
        "49th Input Register",
        "50th Input Register"} );
      InputRegister41_50Control.Size = new System.Drawing.Size( 1140, 934 );
      InputRegister41_50Control.TabIndex = 0;
      InputRegister41_50Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // HoldingRegister1To10TabPage
      // 
      HoldingRegister1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
      HoldingRegister1To10TabPage.Controls.Add( HoldingRegister1_10Control );
      HoldingRegister1To10TabPage.Location = new System.Drawing.Point( 8, 39 );
      HoldingRegister1To10TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      HoldingRegister1To10TabPage.Name = "HoldingRegister1To10TabPage";
      HoldingRegister1To10TabPage.Size = new System.Drawing.Size( 1140, 934 );
      HoldingRegister1To10TabPage.TabIndex = 16;
      HoldingRegister1To10TabPage.Text = "Holding Register 1 - 10";
      // 
      // HoldingRegister1_10Control
      // 
      HoldingRegister1_10Control.DisplayReadType = true;
      HoldingRegister1_10Control.Dock = System.Windows.Forms.DockStyle.Fill;
      HoldingRegister1_10Control.Location = new System.Drawing.Point( 0, 0 );
      HoldingRegister1_10Control.Margin = new System.Windows.Forms.Padding( 0 );
      HoldingRegister1_10Control.Name = "HoldingRegister1_10Control";
      HoldingRegister1_10Control.RowLabels.AddRange( new string[] {
        "1st Holding Register",
        "2nd Holding Register",
        "3rd Holding Register",
        "4th Holding Register",
        "5th Holding Register",
        "6th Holding Register",
        "7th Holding Register",
        "8th Holding Register",
        "9th Holding Register",
        "10th Holding Register"} );
      HoldingRegister1_10Control.Size = new System.Drawing.Size( 1140, 934 );
      HoldingRegister1_10Control.TabIndex = 0;
      HoldingRegister1_10Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // HoldingRegister11To20TabPage
      // 
      HoldingRegister11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
      HoldingRegister11To20TabPage.Controls.Add( HoldingRegister11_20Control );
      HoldingRegister11To20TabPage.Location = new System.Drawing.Point( 8, 39 );
      HoldingRegister11To20TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      HoldingRegister11To20TabPage.Name = "HoldingRegister11To20TabPage";
      HoldingRegister11To20TabPage.Size = new System.Drawing.Size( 1140, 934 );
      HoldingRegister11To20TabPage.TabIndex = 17;
      HoldingRegister11To20TabPage.Text = "Holding Register 11 - 20";
      // 
      // HoldingRegister11_20Control
      // 
      HoldingRegister11_20Control.DisplayReadType = true;
      HoldingRegister11_20Control.Dock = System.Windows.Forms.DockStyle.Fill;
      HoldingRegister11_20Control.Location = new System.Drawing.Point( 0, 0 );
      HoldingRegister11_20Control.Margin = new System.Windows.Forms.Padding( 0 );
      HoldingRegister11_20Control.Name = "HoldingRegister11_20Control";
      HoldingRegister11_20Control.RowLabels.AddRange( new string[] {
        "11th Holding Register",
        "12th Holding Register",
        "13th Holding Register",
        "14th Holding Register",
        "15th Holding Register",
        "16th Holding Register",
        "17th Holding Register",
        "18th Holding Register",
        "19th Holding Register",
        "20th Holding Register"} );
      HoldingRegister11_20Control.Size = new System.Drawing.Size( 1140, 934 );
      HoldingRegister11_20Control.TabIndex = 0;
      HoldingRegister11_20Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // HoldingRegister21To30TabPage
      // 
      HoldingRegister21To30TabPage.BackColor = System.Drawing.SystemColors.Control;
      HoldingRegister21To30TabPage.Controls.Add( HoldingRegister21_30Control );
      HoldingRegister21To30TabPage.Location = new System.Drawing.Point( 8, 39 );
      HoldingRegister21To30TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      HoldingRegister21To30TabPage.Name = "HoldingRegister21To30TabPage";
      HoldingRegister21To30TabPage.Size = new System.Drawing.Size( 1140, 934 );
      HoldingRegister21To30TabPage.TabIndex = 18;
      HoldingRegister21To30TabPage.Text = "Holding Register 21 - 30";
      // 
      // HoldingRegister21_30Control
      // 
      HoldingRegister21_30Control.DisplayReadType = true;
      HoldingRegister21_30Control.Dock = System.Windows.Forms.DockStyle.Fill;
      HoldingRegister21_30Control.Location = new System.Drawing.Point( 0, 0 );
      HoldingRegister21_30Control.Margin = new System.Windows.Forms.Padding( 0 );
      HoldingRegister21_30Control.Name = "HoldingRegister21_30Control";
      HoldingRegister21_30Control.RowLabels.AddRange( new string[] {
        "21st Holding Register",
        "22nd Holding Register",
        "23rd Holding Register",
        "24th Holding Register",
        "25th Holding Register",
        "26th Holding Register",
        "27th Holding Register",
        "28th Holding Register",
        "29th Holding Register",
        "30th Holding Register"} );
      HoldingRegister21_30Control.Size = new System.Drawing.Size( 1140, 934 );
      HoldingRegister21_30Control.TabIndex = 0;
      HoldingRegister21_30Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // HoldingRegister31To40TabPage
      // 
      HoldingRegister31To40TabPage.BackColor = System.Drawing.SystemColors.Control;
      HoldingRegister31To40TabPage.Controls.Add( HoldingRegister31_40Control );
      HoldingRegister31To40TabPage.Location = new System.Drawing.Point( 8, 39 );
      HoldingRegister31To40TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      HoldingRegister31To40TabPage.Name = "HoldingRegister31To40TabPage";
      HoldingRegister31To40TabPage.Size = new System.Drawing.Size( 1140, 934 );
      HoldingRegister31To40TabPage.TabIndex = 19;
      HoldingRegister31To40TabPage.Text = "Holding Register 31 - 40";
      // 
      // HoldingRegister31_40Control
      // 
      HoldingRegister31_40Control.DisplayReadType = true;
      HoldingRegister31_40Control.Dock = System.Windows.Forms.DockStyle.Fill;
      HoldingRegister31_40Control.Location = new System.Drawing.Point( 0, 0 );
      HoldingRegister31_40Control.Margin = new System.Windows.Forms.Padding( 0 );
      HoldingRegister31_40Control.Name = "HoldingRegister31_40Control";
      HoldingRegister31_40Control.RowLabels.AddRange( new string[] {
        "31st Holding Register",
        "32nd Holding Register",
        "33rd Holding Register",
        "34th Holding Register",
        "35th Holding Register",
        "36th Holding Register",
        "37th Holding Register",
        "38th Holding Register",
        "39th Holding Register",
        "40th Holding Register"} );
      HoldingRegister31_40Control.Size = new System.Drawing.Size( 1140, 934 );
      HoldingRegister31_40Control.TabIndex = 0;
      HoldingRegister31_40Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // HoldingRegister41To50TabPage
      // 
      HoldingRegister41To50TabPage.BackColor = System.Drawing.SystemColors.Control;
      HoldingRegister41To50TabPage.Controls.Add( HoldingRegister41_50Control );
      HoldingRegister41To50TabPage.Location = new System.Drawing.Point( 8, 39 );
      HoldingRegister41To50TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      HoldingRegister41To50TabPage.Name = "HoldingRegister41To50TabPage";
      HoldingRegister41To50TabPage.Size = new System.Drawing.Size( 1140, 934 );
      HoldingRegister41To50TabPage.TabIndex = 20;
      HoldingRegister41To50TabPage.Text = "Holding Register 41 - 50";
      // 
      // HoldingRegister41_50Control
      // 
      HoldingRegister41_50Control.DisplayReadType = true;
      HoldingRegister41_50Control.Dock = System.Windows.Forms.DockStyle.Fill;
      HoldingRegister41_50Control.Location = new System.Drawing.Point( 0, 0 );
      HoldingRegister41_50Control.Margin = new System.Windows.Forms.Padding( 0 );
      HoldingRegister41_50Control.Name = "HoldingRegister41_50Control";
      HoldingRegister41_50Control.RowLabels.AddRange( new string[] {
        "41st Holding Register",
        "42nd Holding Register",
        "43rd Holding Register",
        "44th Holding Register",
        "45th Holding Register",
        "46th Holding Register",
        "47th Holding Register",
        "48th Holding Register",
        "49th Holding Register",
        "50th Holding Register"} );
      HoldingRegister41_50Control.Size = new System.Drawing.Size( 1140, 934 );
      HoldingRegister41_50Control.TabIndex = 0;
      HoldingRegister41_50Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // ThresholdInputRegister1To10TabPage
      // 
      ThresholdInputRegister1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
      ThresholdInputRegister1To10TabPage.Controls.Add( ThresholdInputRegister1_10Control );
      ThresholdInputRegister1To10TabPage.Location = new System.Drawing.Point( 8, 39 );
      ThresholdInputRegister1To10TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdInputRegister1To10TabPage.Name = "ThresholdInputRegister1To10TabPage";
      ThresholdInputRegister1To10TabPage.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdInputRegister1To10TabPage.TabIndex = 21;
      ThresholdInputRegister1To10TabPage.Text = "Input Threshold 1 - 10";
      // 
      // ThresholdInputRegister1_10Control
      // 
      ThresholdInputRegister1_10Control.DisplayReadType = true;
      ThresholdInputRegister1_10Control.Dock = System.Windows.Forms.DockStyle.Fill;
      ThresholdInputRegister1_10Control.Location = new System.Drawing.Point( 0, 0 );
      ThresholdInputRegister1_10Control.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdInputRegister1_10Control.Name = "ThresholdInputRegister1_10Control";
      ThresholdInputRegister1_10Control.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdInputRegister1_10Control.TabIndex = 0;
      ThresholdInputRegister1_10Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // ThresholdInputRegister11To20TabPage
      // 
      ThresholdInputRegister11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
      ThresholdInputRegister11To20TabPage.Controls.Add( ThresholdInputRegister11_20Control );
      ThresholdInputRegister11To20TabPage.Location = new System.Drawing.Point( 8, 39 );
      ThresholdInputRegister11To20TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdInputRegister11To20TabPage.Name = "ThresholdInputRegister11To20TabPage";
      ThresholdInputRegister11To20TabPage.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdInputRegister11To20TabPage.TabIndex = 22;
      ThresholdInputRegister11To20TabPage.Text = "Input Threshold 11 - 20";
      // 
      // ThresholdInputRegister11_20Control
      // 
      ThresholdInputRegister11_20Control.BackColor = System.Drawing.SystemColors.Control;
      ThresholdInputRegister11_20Control.DisplayReadType = true;
      ThresholdInputRegister11_20Control.Dock = System.Windows.Forms.DockStyle.Fill;
      ThresholdInputRegister11_20Control.Location = new System.Drawing.Point( 0, 0 );
      ThresholdInputRegister11_20Control.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdInputRegister11_20Control.Name = "ThresholdInputRegister11_20Control";
      ThresholdInputRegister11_20Control.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdInputRegister11_20Control.TabIndex = 0;
      ThresholdInputRegister11_20Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // ThresholdInputRegister21To30TabPage
      // 
      ThresholdInputRegister21To30TabPage.BackColor = System.Drawing.Color.Transparent;
      ThresholdInputRegister21To30TabPage.Controls.Add( ThresholdInputRegister21_30Control );
      ThresholdInputRegister21To30TabPage.Location = new System.Drawing.Point( 8, 39 );
      ThresholdInputRegister21To30TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdInputRegister21To30TabPage.Name = "ThresholdInputRegister21To30TabPage";
      ThresholdInputRegister21To30TabPage.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdInputRegister21To30TabPage.TabIndex = 23;
      ThresholdInputRegister21To30TabPage.Text = "Input Threshold 21 - 30";
      ThresholdInputRegister21To30TabPage.UseVisualStyleBackColor = true;
      // 
      // ThresholdInputRegister21_30Control
      // 
      ThresholdInputRegister21_30Control.BackColor = System.Drawing.SystemColors.Control;
      ThresholdInputRegister21_30Control.DisplayReadType = true;
      ThresholdInputRegister21_30Control.Dock = System.Windows.Forms.DockStyle.Fill;
      ThresholdInputRegister21_30Control.Location = new System.Drawing.Point( 0, 0 );
      ThresholdInputRegister21_30Control.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdInputRegister21_30Control.Name = "ThresholdInputRegister21_30Control";
      ThresholdInputRegister21_30Control.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdInputRegister21_30Control.TabIndex = 0;
      ThresholdInputRegister21_30Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // ThresholdInputRegister31To40TabPage
      // 
      ThresholdInputRegister31To40TabPage.BackColor = System.Drawing.Color.Transparent;
      ThresholdInputRegister31To40TabPage.Controls.Add( ThresholdInputRegister31_40Control );
      ThresholdInputRegister31To40TabPage.Location = new System.Drawing.Point( 8, 39 );
      ThresholdInputRegister31To40TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdInputRegister31To40TabPage.Name = "ThresholdInputRegister31To40TabPage";
      ThresholdInputRegister31To40TabPage.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdInputRegister31To40TabPage.TabIndex = 24;
      ThresholdInputRegister31To40TabPage.Text = "Input Threshold 31 - 40";
      ThresholdInputRegister31To40TabPage.UseVisualStyleBackColor = true;
      // 
      // ThresholdInputRegister31_40Control
      // 
      ThresholdInputRegister31_40Control.DisplayReadType = true;
      ThresholdInputRegister31_40Control.Dock = System.Windows.Forms.DockStyle.Fill;
      ThresholdInputRegister31_40Control.Location = new System.Drawing.Point( 0, 0 );
      ThresholdInputRegister31_40Control.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdInputRegister31_40Control.Name = "ThresholdInputRegister31_40Control";
      ThresholdInputRegister31_40Control.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdInputRegister31_40Control.TabIndex = 0;
      ThresholdInputRegister31_40Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // ThresholdInputRegister41To50TabPage
      // 
      ThresholdInputRegister41To50TabPage.BackColor = System.Drawing.SystemColors.Control;
      ThresholdInputRegister41To50TabPage.Controls.Add( ThresholdInputRegister41_50Control );
      ThresholdInputRegister41To50TabPage.Location = new System.Drawing.Point( 8, 39 );
      ThresholdInputRegister41To50TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdInputRegister41To50TabPage.Name = "ThresholdInputRegister41To50TabPage";
      ThresholdInputRegister41To50TabPage.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdInputRegister41To50TabPage.TabIndex = 25;
      ThresholdInputRegister41To50TabPage.Text = "Input Threshold 41 - 50";
      // 
      // ThresholdInputRegister41_50Control
      // 
      ThresholdInputRegister41_50Control.DisplayReadType = true;
      ThresholdInputRegister41_50Control.Dock = System.Windows.Forms.DockStyle.Fill;
      ThresholdInputRegister41_50Control.Location = new System.Drawing.Point( 0, 0 );
      ThresholdInputRegister41_50Control.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdInputRegister41_50Control.Name = "ThresholdInputRegister41_50Control";
      ThresholdInputRegister41_50Control.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdInputRegister41_50Control.TabIndex = 0;
      ThresholdInputRegister41_50Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // ThresholdHoldingRegister1To10TabPage
      // 
      ThresholdHoldingRegister1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
      ThresholdHoldingRegister1To10TabPage.Controls.Add( ThresholdHoldingRegister1_10Control );
      ThresholdHoldingRegister1To10TabPage.Location = new System.Drawing.Point( 8, 39 );
      ThresholdHoldingRegister1To10TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdHoldingRegister1To10TabPage.Name = "ThresholdHoldingRegister1To10TabPage";
      ThresholdHoldingRegister1To10TabPage.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdHoldingRegister1To10TabPage.TabIndex = 26;
      ThresholdHoldingRegister1To10TabPage.Text = "Holding Threshold 1 - 10";
      // 
      // ThresholdHoldingRegister11To20TabPage
      // 
      ThresholdHoldingRegister11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
      ThresholdHoldingRegister11To20TabPage.Controls.Add( ThresholdHoldingRegister11_20Control );
      ThresholdHoldingRegister11To20TabPage.Location = new System.Drawing.Point( 8, 39 );
      ThresholdHoldingRegister11To20TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdHoldingRegister11To20TabPage.Name = "ThresholdHoldingRegister11To20TabPage";
      ThresholdHoldingRegister11To20TabPage.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdHoldingRegister11To20TabPage.TabIndex = 27;
      ThresholdHoldingRegister11To20TabPage.Text = "Holding Threshold 11 - 20";
      // 
      // ThresholdHoldingRegister21To30TabPage
      // 
      ThresholdHoldingRegister21To30TabPage.BackColor = System.Drawing.SystemColors.Control;
      ThresholdHoldingRegister21To30TabPage.Controls.Add( ThresholdHoldingRegister21_30Control );
      ThresholdHoldingRegister21To30TabPage.Location = new System.Drawing.Point( 8, 39 );
      ThresholdHoldingRegister21To30TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdHoldingRegister21To30TabPage.Name = "ThresholdHoldingRegister21To30TabPage";
      ThresholdHoldingRegister21To30TabPage.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdHoldingRegister21To30TabPage.TabIndex = 28;
      ThresholdHoldingRegister21To30TabPage.Text = "Holding Threshold 21 - 30";
      // 
      // ThresholdHoldingRegister31To40TabPage
      // 
      ThresholdHoldingRegister31To40TabPage.BackColor = System.Drawing.SystemColors.Control;
      ThresholdHoldingRegister31To40TabPage.Controls.Add( ThresholdHoldingRegister31_40Control );
      ThresholdHoldingRegister31To40TabPage.Location = new System.Drawing.Point( 8, 39 );
      ThresholdHoldingRegister31To40TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdHoldingRegister31To40TabPage.Name = "ThresholdHoldingRegister31To40TabPage";
      ThresholdHoldingRegister31To40TabPage.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdHoldingRegister31To40TabPage.TabIndex = 29;
      ThresholdHoldingRegister31To40TabPage.Text = "Holding Threshold 31 - 40";
      // 
      // ThresholdHoldingRegister41To50TabPage
      // 
      ThresholdHoldingRegister41To50TabPage.BackColor = System.Drawing.SystemColors.Control;
      ThresholdHoldingRegister41To50TabPage.Controls.Add( ThresholdHoldingRegister41_50Control );
      ThresholdHoldingRegister41To50TabPage.Location = new System.Drawing.Point( 8, 39 );
      ThresholdHoldingRegister41To50TabPage.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdHoldingRegister41To50TabPage.Name = "ThresholdHoldingRegister41To50TabPage";
      ThresholdHoldingRegister41To50TabPage.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdHoldingRegister41To50TabPage.TabIndex = 30;
      ThresholdHoldingRegister41To50TabPage.Text = "Holding Threshold 41 - 50";
      // 
      // ThresholdHoldingRegister1_10Control
      // 
      ThresholdHoldingRegister1_10Control.BackColor = System.Drawing.Color.Transparent;
      ThresholdHoldingRegister1_10Control.DisplayReadType = true;
      ThresholdHoldingRegister1_10Control.Dock = System.Windows.Forms.DockStyle.Fill;
      ThresholdHoldingRegister1_10Control.Location = new System.Drawing.Point( 0, 0 );
      ThresholdHoldingRegister1_10Control.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdHoldingRegister1_10Control.Name = "ThresholdHoldingRegister1_10Control";
      ThresholdHoldingRegister1_10Control.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdHoldingRegister1_10Control.TabIndex = 0;
      ThresholdHoldingRegister1_10Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // ThresholdHoldingRegister11_20Control
      // 
      ThresholdHoldingRegister11_20Control.DisplayReadType = true;
      ThresholdHoldingRegister11_20Control.Dock = System.Windows.Forms.DockStyle.Fill;
      ThresholdHoldingRegister11_20Control.Location = new System.Drawing.Point( 0, 0 );
      ThresholdHoldingRegister11_20Control.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdHoldingRegister11_20Control.Name = "ThresholdHoldingRegister11_20Control";
      ThresholdHoldingRegister11_20Control.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdHoldingRegister11_20Control.TabIndex = 0;
      ThresholdHoldingRegister11_20Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // ThresholdHoldingRegister21_30Control
      // 
      ThresholdHoldingRegister21_30Control.DisplayReadType = true;
      ThresholdHoldingRegister21_30Control.Dock = System.Windows.Forms.DockStyle.Fill;
      ThresholdHoldingRegister21_30Control.Location = new System.Drawing.Point( 0, 0 );
      ThresholdHoldingRegister21_30Control.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdHoldingRegister21_30Control.Name = "ThresholdHoldingRegister21_30Control";
      ThresholdHoldingRegister21_30Control.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdHoldingRegister21_30Control.TabIndex = 0;
      ThresholdHoldingRegister21_30Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // ThresholdHoldingRegister31_40Control
      // 
      ThresholdHoldingRegister31_40Control.DisplayReadType = true;
      ThresholdHoldingRegister31_40Control.Dock = System.Windows.Forms.DockStyle.Fill;
      ThresholdHoldingRegister31_40Control.Location = new System.Drawing.Point( 0, 0 );
      ThresholdHoldingRegister31_40Control.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdHoldingRegister31_40Control.Name = "ThresholdHoldingRegister31_40Control";
      ThresholdHoldingRegister31_40Control.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdHoldingRegister31_40Control.TabIndex = 0;
      ThresholdHoldingRegister31_40Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // ThresholdHoldingRegister41_50Control
      // 
      ThresholdHoldingRegister41_50Control.DisplayReadType = true;
      ThresholdHoldingRegister41_50Control.Dock = System.Windows.Forms.DockStyle.Fill;
      ThresholdHoldingRegister41_50Control.Location = new System.Drawing.Point( 0, 0 );
      ThresholdHoldingRegister41_50Control.Margin = new System.Windows.Forms.Padding( 0 );
      ThresholdHoldingRegister41_50Control.Name = "ThresholdHoldingRegister41_50Control";
      ThresholdHoldingRegister41_50Control.Size = new System.Drawing.Size( 1140, 934 );
      ThresholdHoldingRegister41_50Control.TabIndex = 0;
      ThresholdHoldingRegister41_50Control.SettingsChanged += new System.EventHandler( Any_SettingsChanged );
      // 
      // ModBusConfigControl
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF( 12F, 25F );
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.AutoScroll = true;
      this.AutoScrollMinSize = new System.Drawing.Size( 500, 510 );
      this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
      this.Controls.Add( ModBusTabControl );
      this.Margin = new System.Windows.Forms.Padding( 0 );
      this.Name = "ModBusConfigControl";
      this.Size = new System.Drawing.Size( 1156, 981 );
      ModBusTabControl.ResumeLayout( false );
      MachineConnectionTabPage.ResumeLayout( false );
      ModBusTableLayoutPanel.ResumeLayout( false );
      ModBusTableLayoutPanel.PerformLayout();
      ( (System.ComponentModel.ISupportInitialize)( PortNumericUpDown ) ).EndInit();
      ( (System.ComponentModel.ISupportInitialize)( UnitIDNumericUpDown ) ).EndInit();
      Coil1To10TabPage.ResumeLayout( false );
      Coil11To20TabPage.ResumeLayout( false );
      Coil21To30TabPage.ResumeLayout( false );
      Coil31To40TabPage.ResumeLayout( false );
      Coil41To50TabPage.ResumeLayout( false );
      Input1To10TabPage.ResumeLayout( false );
      Input11To20TabPage.ResumeLayout( false );
      Input21To30TabPage.ResumeLayout( false );
      Input31To40TabPage.ResumeLayout( false );
      Input41To50TabPage.ResumeLayout( false );
      InputRegister1To10TabPage.ResumeLayout( false );
      InputRegister11To20TabPage.ResumeLayout( false );
      InputRegister21To30TabPage.ResumeLayout( false );
      InputRegister31To40TabPage.ResumeLayout( false );
      InputRegister41To50TabPage.ResumeLayout( false );
      HoldingRegister1To10TabPage.ResumeLayout( false );
      HoldingRegister11To20TabPage.ResumeLayout( false );
      HoldingRegister21To30TabPage.ResumeLayout( false );
      HoldingRegister31To40TabPage.ResumeLayout( false );
      HoldingRegister41To50TabPage.ResumeLayout( false );
      ThresholdInputRegister1To10TabPage.ResumeLayout( false );
      ThresholdInputRegister11To20TabPage.ResumeLayout( false );
      ThresholdInputRegister21To30TabPage.ResumeLayout( false );
      ThresholdInputRegister31To40TabPage.ResumeLayout( false );
      ThresholdInputRegister41To50TabPage.ResumeLayout( false );
      ThresholdHoldingRegister1To10TabPage.ResumeLayout( false );
      ThresholdHoldingRegister11To20TabPage.ResumeLayout( false );
      ThresholdHoldingRegister21To30TabPage.ResumeLayout( false );
      ThresholdHoldingRegister31To40TabPage.ResumeLayout( false );
      ThresholdHoldingRegister41To50TabPage.ResumeLayout( false );
      this.ResumeLayout( false );
    }

    #endregion

    /// <summary>
    /// Hosts all the tab pages; UpdateEnterpriseLayout adds and removes the 11 to 50 pages on it.
    /// </summary>
    private System.Windows.Forms.TabControl ModBusTabControl;
    private System.Windows.Forms.TabPage MachineConnectionTabPage;
    private System.Windows.Forms.TabPage Coil1To10TabPage;
    private System.Windows.Forms.TableLayoutPanel ModBusTableLayoutPanel;
    private System.Windows.Forms.Label MachineURLLabel;
    private Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl ModBusConnectionMachineStatusControl;
    /// <summary>
    /// Bound to MachineURL; its TextChanged and KeyPress events both feed OnSettingsChanged.
    /// </summary>
    private Predator.GUI.PingAddressBox MachineURLTextBox;
    private System.Windows.Forms.NumericUpDown PortNumericUpDown;
    private System.Windows.Forms.Label label1;
    private System.Windows.Forms.TabPage Coil11To20TabPage;
    private System.Windows.Forms.TabPage Input1To10TabPage;
    private System.Windows.Forms.TabPage Input11To20TabPage;
    private System.Windows.Forms.TabPage Coil21To30TabPage;
    private System.Windows.Forms.TabPage Coil31To40TabPage;
    private System.Windows.Forms.TabPage Coil41To50TabPage;
    private System.Windows.Forms.TabPage Input21To30TabPage;
    private System.Windows.Forms.TabPage Input31To40TabPage;
    private System.Windows.Forms.TabPage Input41To50TabPage;
    private Predator.CNCService.Plugins.Standard_GUI.PollTimersControl ModBusPollTimersControl;
    private System.Windows.Forms.TabPage InputRegister1To10TabPage;
    private System.Windows.Forms.TabPage InputRegister11To20TabPage;
    private System.Windows.Forms.TabPage InputRegister21To30TabPage;
    private System.Windows.Forms.TabPage InputRegister31To40TabPage;
    private System.Windows.Forms.TabPage InputRegister41To50TabPage;
    private System.Windows.Forms.TabPage HoldingRegister1To10TabPage;
    private System.Windows.Forms.TabPage HoldingRegister11To20TabPage;
    private System.Windows.Forms.TabPage HoldingRegister21To30TabPage;
    private System.Windows.Forms.TabPage HoldingRegister31To40TabPage;
    private System.Windows.Forms.TabPage HoldingRegister41To50TabPage;
    /// <summary>
    /// Plain register grids; Bind gives each one a ten-entry offset into the config's Coils,
    /// Inputs, InputRegisters or HoldingRegisters.
    /// </summary>
    private ModBusRegisterControl InputRegister1_10Control;
    private ModBusRegisterControl InputRegister11_20Control;
    private ModBusRegisterControl InputRegister21_30Control;
    private ModBusRegisterControl InputRegister31_40Control;
    private ModBusRegisterControl InputRegister41_50Control;
    private ModBusRegisterControl HoldingRegister1_10Control;
    private ModBusRegisterControl HoldingRegister11_20Control;
    private ModBusRegisterControl HoldingRegister21_30Control;
    private ModBusRegisterControl HoldingRegister31_40Control;
    private ModBusRegisterControl HoldingRegister41_50Control;
    private ModBusRegisterControl Coil1_10Control;
    private ModBusRegisterControl Coil11_20Control;
    private ModBusRegisterControl Coil21_30Control;
    private ModBusRegisterControl Coil31_40Control;
    private ModBusRegisterControl Coil41_50Control;
    private ModBusRegisterControl Input1_10Control;
    private ModBusRegisterControl Input11_20Control;
    private ModBusRegisterControl Input21_30Control;
    private ModBusRegisterControl Input31_40Control;
    private ModBusRegisterControl Input41_50Control;
    private System.Windows.Forms.CheckBox HasUnitIDCheckBox;
    /// <summary>
    /// Its range of 0 to 255 comes from the designer, and its Enabled property is driven one-way by
    /// HasUnitID.
    /// </summary>
    private System.Windows.Forms.NumericUpDown UnitIDNumericUpDown;
    private System.Windows.Forms.CheckBox OddAddressingCheckBox;
    private System.Windows.Forms.TabPage ThresholdInputRegister1To10TabPage;
    /// <summary>
    /// Threshold grids; each is bound to ThresholdInputRegisters or ThresholdHoldingRegisters using
    /// the same ten-entry offsets as the plain grids.
    /// </summary>
    private ModBusThresholdRegisterControl ThresholdInputRegister1_10Control;
    private System.Windows.Forms.TabPage ThresholdInputRegister11To20TabPage;
    private ModBusThresholdRegisterControl ThresholdInputRegister11_20Control;
    private System.Windows.Forms.TabPage ThresholdInputRegister21To30TabPage;
    private ModBusThresholdRegisterControl ThresholdInputRegister21_30Control;
    private System.Windows.Forms.TabPage ThresholdInputRegister31To40TabPage;
    private ModBusThresholdRegisterControl ThresholdInputRegister31_40Control;
    private System.Windows.Forms.TabPage ThresholdInputRegister41To50TabPage;
    private ModBusThresholdRegisterControl ThresholdInputRegister41_50Control;
    private System.Windows.Forms.TabPage ThresholdHoldingRegister1To10TabPage;
    private ModBusThresholdRegisterControl ThresholdHoldingRegister1_10Control;
    private System.Windows.Forms.TabPage ThresholdHoldingRegister11To20TabPage;
    private ModBusThresholdRegisterControl ThresholdHoldingRegister11_20Control;
    private System.Windows.Forms.TabPage ThresholdHoldingRegister21To30TabPage;
    private ModBusThresholdRegisterControl ThresholdHoldingRegister21_30Control;
    private System.Windows.Forms.TabPage ThresholdHoldingRegister31To40TabPage;
    private ModBusThresholdRegisterControl ThresholdHoldingRegister31_40Control;
    private System.Windows.Forms.TabPage ThresholdHoldingRegister41To50TabPage;
    private ModBusThresholdRegisterControl ThresholdHoldingRegister41_50Control;

  }

}
