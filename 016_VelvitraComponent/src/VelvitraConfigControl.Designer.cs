namespace VelvitraComponent {
  partial class VelvitraConfigControl {
    private System.ComponentModel.IContainer components = null;

    protected override void Dispose (bool disposing) {
      if (disposing && (components != null)) components.Dispose ();
      base.Dispose (disposing);
    }

    #region Component Designer generated code

    private void InitializeComponent () {
      this.VelvitraTabControl = new System.Windows.Forms.TabControl ();
      this.ConnectionTabPage = new System.Windows.Forms.TabPage ("Connection");
      this.MachineStatusTabPage = new System.Windows.Forms.TabPage ("Machine Status");
      this.CountersTabPage = new System.Windows.Forms.TabPage ("Program");
      this.ConnectionTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel ();
      this.AddressBox = new Predator.GUI.PingAddressBox ();
      this.VelvitraPollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl ();
      this.VelvitraConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl ();
      this.VelvitraMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.MachineStatusControl ();
      this.VelvitraCountersControl = new Predator.CNCService.Plugins.Standard_GUI.CountersControl ();
      this.VelvitraTabControl.SuspendLayout ();
      this.ConnectionTableLayoutPanel.SuspendLayout ();
      this.SuspendLayout ();
      // 
      // VelvitraTabControl
      // 
      this.VelvitraTabControl.Controls.Add (this.ConnectionTabPage);
      this.VelvitraTabControl.Controls.Add (this.MachineStatusTabPage);
      this.VelvitraTabControl.Controls.Add (this.CountersTabPage);
      this.VelvitraTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
      this.VelvitraTabControl.Name = "VelvitraTabControl";
      this.ConnectionTabPage.BackColor = System.Drawing.SystemColors.Control;
      this.ConnectionTabPage.Controls.Add (this.ConnectionTableLayoutPanel);
      this.MachineStatusTabPage.BackColor = System.Drawing.SystemColors.Control;
      this.MachineStatusTabPage.Controls.Add (this.VelvitraMachineStatusControl);
      this.CountersTabPage.BackColor = System.Drawing.SystemColors.Control;
      this.CountersTabPage.Controls.Add (this.VelvitraCountersControl);
      // 
      // ConnectionTableLayoutPanel
      // 
      this.ConnectionTableLayoutPanel.ColumnCount = 2;
      this.ConnectionTableLayoutPanel.ColumnStyles.Add (new System.Windows.Forms.ColumnStyle (System.Windows.Forms.SizeType.Absolute, 125F));
      this.ConnectionTableLayoutPanel.ColumnStyles.Add (new System.Windows.Forms.ColumnStyle (System.Windows.Forms.SizeType.Percent, 100F));
      this.ConnectionTableLayoutPanel.Controls.Add (new System.Windows.Forms.Label { Text = "IP Address", Dock = System.Windows.Forms.DockStyle.Fill, TextAlign = System.Drawing.ContentAlignment.MiddleRight }, 0, 0);
      this.ConnectionTableLayoutPanel.Controls.Add (this.AddressBox, 1, 0);
      this.ConnectionTableLayoutPanel.Controls.Add (this.VelvitraPollTimersControl, 0, 1);
      this.ConnectionTableLayoutPanel.Controls.Add (this.VelvitraConnectionMachineStatusControl, 0, 2);
      this.ConnectionTableLayoutPanel.SetColumnSpan (this.VelvitraPollTimersControl, 2);
      this.ConnectionTableLayoutPanel.SetColumnSpan (this.VelvitraConnectionMachineStatusControl, 2);
      this.ConnectionTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
      this.ConnectionTableLayoutPanel.Name = "ConnectionTableLayoutPanel";
      this.ConnectionTableLayoutPanel.RowCount = 3;
      this.ConnectionTableLayoutPanel.RowStyles.Add (new System.Windows.Forms.RowStyle ());
      this.ConnectionTableLayoutPanel.RowStyles.Add (new System.Windows.Forms.RowStyle (System.Windows.Forms.SizeType.Absolute, 60F));
      this.ConnectionTableLayoutPanel.RowStyles.Add (new System.Windows.Forms.RowStyle (System.Windows.Forms.SizeType.Percent, 100F));
      // 
      // AddressBox
      // 
      this.AddressBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.AddressBox.DoHttp = false;
      this.AddressBox.DoFileSystem = false;
      this.AddressBox.Multiline = false;
      this.AddressBox.Name = "AddressBox";
      this.AddressBox.TextChanged += new System.EventHandler (this.AnyControl_SettingsChanged);
      // 
      // VelvitraPollTimersControl, VelvitraConnectionMachineStatusControl
      // 
      this.VelvitraPollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
      this.VelvitraPollTimersControl.Name = "VelvitraPollTimersControl";
      this.VelvitraPollTimersControl.SettingsChanged += new System.EventHandler (this.AnyControl_SettingsChanged);
      this.VelvitraConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
      this.VelvitraConnectionMachineStatusControl.Name = "VelvitraConnectionMachineStatusControl";
      this.VelvitraConnectionMachineStatusControl.ShowErrorResponse = false;
      this.VelvitraConnectionMachineStatusControl.SettingsChanged += new System.EventHandler (this.AnyControl_SettingsChanged);
      // 
      // VelvitraMachineStatusControl: the states the control reports
      // 
      this.VelvitraMachineStatusControl.AlarmText = "CNC Alarm";
      this.VelvitraMachineStatusControl.AutoScroll = true;
      this.VelvitraMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
      this.VelvitraMachineStatusControl.Name = "VelvitraMachineStatusControl";
      this.VelvitraMachineStatusControl.ShowEdit = false;
      this.VelvitraMachineStatusControl.ShowEmergencyStop = false;
      this.VelvitraMachineStatusControl.ShowFeedHold = false;
      this.VelvitraMachineStatusControl.ShowHandle = false;
      this.VelvitraMachineStatusControl.ShowInitToIdle = false;
      this.VelvitraMachineStatusControl.ShowOverride = false;
      this.VelvitraMachineStatusControl.ShowPaused = false;
      this.VelvitraMachineStatusControl.ShowSingleBlock = false;
      this.VelvitraMachineStatusControl.SettingsChanged += new System.EventHandler (this.AnyControl_SettingsChanged);
      // 
      // VelvitraCountersControl: program name and line number only
      // 
      this.VelvitraCountersControl.AutoScroll = true;
      this.VelvitraCountersControl.Dock = System.Windows.Forms.DockStyle.Fill;
      this.VelvitraCountersControl.Name = "VelvitraCountersControl";
      this.VelvitraCountersControl.ShowProgramNumber = false;
      this.VelvitraCountersControl.ShowToolNumber = false;
      this.VelvitraCountersControl.ShowLineLabel = false;
      this.VelvitraCountersControl.ShowPartID = false;
      this.VelvitraCountersControl.ShowPalletID = false;
      this.VelvitraCountersControl.ShowOperatorID = false;
      this.VelvitraCountersControl.ShowSetupID = false;
      this.VelvitraCountersControl.ShowMaintenanceID = false;
      this.VelvitraCountersControl.ShowMaterial = false;
      this.VelvitraCountersControl.ShowWorkHoldingID = false;
      this.VelvitraCountersControl.ShowWorkOffset = false;
      this.VelvitraCountersControl.ShowFunctionalMode = false;
      this.VelvitraCountersControl.ShowOffsetDiameter = false;
      this.VelvitraCountersControl.ShowOffsetLength = false;
      this.VelvitraCountersControl.ShowControlPower = false;
      this.VelvitraCountersControl.ShowEndOfAuxiliaryBar = false;
      this.VelvitraCountersControl.ShowEndOfPrimaryBar = false;
      this.VelvitraCountersControl.ShowLinePower = false;
      this.VelvitraCountersControl.ShowLoaded = false;
      this.VelvitraCountersControl.ShowOperating = false;
      this.VelvitraCountersControl.ShowPowerState = false;
      this.VelvitraCountersControl.ShowPowered = false;
      this.VelvitraCountersControl.ShowWorking = false;
      this.VelvitraCountersControl.ShowPartCount = false;
      this.VelvitraCountersControl.ShowNameOfCounter = false;
      this.VelvitraCountersControl.SettingsChanged += new System.EventHandler (this.AnyControl_SettingsChanged);
      // 
      // VelvitraConfigControl
      // 
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.Controls.Add (this.VelvitraTabControl);
      this.Margin = new System.Windows.Forms.Padding (0);
      this.Name = "VelvitraConfigControl";
      this.Size = new System.Drawing.Size (640, 520);
      this.VelvitraTabControl.ResumeLayout (false);
      this.ConnectionTableLayoutPanel.ResumeLayout (false);
      this.ConnectionTableLayoutPanel.PerformLayout ();
      this.ResumeLayout (false);
    }

    #endregion

    private System.Windows.Forms.TabControl VelvitraTabControl;
    private System.Windows.Forms.TabPage ConnectionTabPage;
    private System.Windows.Forms.TabPage MachineStatusTabPage;
    private System.Windows.Forms.TabPage CountersTabPage;
    private System.Windows.Forms.TableLayoutPanel ConnectionTableLayoutPanel;
    private Predator.GUI.PingAddressBox AddressBox;
    private Predator.CNCService.Plugins.Standard_GUI.PollTimersControl VelvitraPollTimersControl;
    private Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl VelvitraConnectionMachineStatusControl;
    private Predator.CNCService.Plugins.Standard_GUI.MachineStatusControl VelvitraMachineStatusControl;
    private Predator.CNCService.Plugins.Standard_GUI.CountersControl VelvitraCountersControl;
  }
}
