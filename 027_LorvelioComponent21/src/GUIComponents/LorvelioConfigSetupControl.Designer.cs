namespace LorvelioComponent_21.GUIComponents
{
    partial class LorvelioConfigSetupControl
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        private void InitializeComponent()
        {
            this.LorvelioTabControl = new System.Windows.Forms.TabControl();
            this.MachineTabPage = new System.Windows.Forms.TabPage("Machine");
            this.MachineStatusTabPage = new System.Windows.Forms.TabPage("Machine Status");
            this.OverrideTabPage = new System.Windows.Forms.TabPage("Status Override");
            this.CountersTabPage = new System.Windows.Forms.TabPage("Counters");
            this.SpindleFeedTabPage = new System.Windows.Forms.TabPage("Spindle / Feed");
            this.DigitalIOTabPage = new System.Windows.Forms.TabPage("Digital I/O");
            this.VariablesTabPage = new System.Windows.Forms.TabPage("Macro Variables");
            this.MachineTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.LorvelioMachineRows = new LorvelioComponent_21.GUIComponents.LorvelioRowsControl();
            this.LorvelioPollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl();
            this.LorvelioConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl();
            this.LorvelioMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.MachineStatusControl();
            this.LorvelioOverrideRows = new LorvelioComponent_21.GUIComponents.LorvelioRowsControl();
            this.LorvelioCountersControl = new Predator.CNCService.Plugins.Standard_GUI.CountersControl();
            this.LorvelioSpindleFeedRapidControl = new Predator.CNCService.Plugins.Standard_GUI.SpindleFeedRapidControl();
            this.LorvelioDigitalIOControl = new Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl();
            this.LorvelioVariablesRows = new LorvelioComponent_21.GUIComponents.LorvelioRowsControl();
            this.LorvelioTabControl.SuspendLayout();
            this.MachineTableLayoutPanel.SuspendLayout();
            this.SuspendLayout();
            // 
            // LorvelioTabControl: one page per group of settings
            // 
            this.LorvelioTabControl.Controls.Add(this.MachineTabPage);
            this.LorvelioTabControl.Controls.Add(this.MachineStatusTabPage);
            this.LorvelioTabControl.Controls.Add(this.OverrideTabPage);
            this.LorvelioTabControl.Controls.Add(this.CountersTabPage);
            this.LorvelioTabControl.Controls.Add(this.SpindleFeedTabPage);
            this.LorvelioTabControl.Controls.Add(this.DigitalIOTabPage);
            this.LorvelioTabControl.Controls.Add(this.VariablesTabPage);
            this.LorvelioTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LorvelioTabControl.Name = "LorvelioTabControl";
            this.MachineTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MachineTabPage.Controls.Add(this.MachineTableLayoutPanel);
            this.MachineStatusTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MachineStatusTabPage.Controls.Add(this.LorvelioMachineStatusControl);
            this.OverrideTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.OverrideTabPage.Controls.Add(this.LorvelioOverrideRows);
            this.CountersTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.CountersTabPage.Controls.Add(this.LorvelioCountersControl);
            this.SpindleFeedTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.SpindleFeedTabPage.Controls.Add(this.LorvelioSpindleFeedRapidControl);
            this.DigitalIOTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.DigitalIOTabPage.Controls.Add(this.LorvelioDigitalIOControl);
            this.VariablesTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.VariablesTabPage.Controls.Add(this.LorvelioVariablesRows);
            // 
            // MachineTableLayoutPanel: machine kind and side, poll speed, connection texts
            // 
            this.MachineTableLayoutPanel.ColumnCount = 1;
            this.MachineTableLayoutPanel.Controls.Add(this.LorvelioMachineRows, 0, 0);
            this.MachineTableLayoutPanel.Controls.Add(this.LorvelioPollTimersControl, 0, 1);
            this.MachineTableLayoutPanel.Controls.Add(this.LorvelioConnectionMachineStatusControl, 0, 2);
            this.MachineTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineTableLayoutPanel.Name = "MachineTableLayoutPanel";
            this.MachineTableLayoutPanel.RowCount = 3;
            this.MachineTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 90F));
            this.MachineTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60F));
            this.MachineTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            // 
            // LorvelioMachineRows
            // 
            this.LorvelioMachineRows.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LorvelioMachineRows.Name = "LorvelioMachineRows";
            this.LorvelioMachineRows.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // LorvelioPollTimersControl
            // 
            this.LorvelioPollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LorvelioPollTimersControl.Name = "LorvelioPollTimersControl";
            this.LorvelioPollTimersControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // LorvelioConnectionMachineStatusControl
            // 
            this.LorvelioConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LorvelioConnectionMachineStatusControl.Name = "LorvelioConnectionMachineStatusControl";
            this.LorvelioConnectionMachineStatusControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // LorvelioMachineStatusControl
            // 
            this.LorvelioMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LorvelioMachineStatusControl.Name = "LorvelioMachineStatusControl";
            this.LorvelioMachineStatusControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            this.LorvelioMachineStatusControl.ShowEdit = false;
            this.LorvelioMachineStatusControl.ShowJog = false;
            this.LorvelioMachineStatusControl.ShowOverride = false;
            this.LorvelioMachineStatusControl.ShowSingleBlock = false;
            this.LorvelioMachineStatusControl.ShowInitToIdle = false;
            // 
            // LorvelioOverrideRows
            // 
            this.LorvelioOverrideRows.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LorvelioOverrideRows.Name = "LorvelioOverrideRows";
            this.LorvelioOverrideRows.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // LorvelioCountersControl
            // 
            this.LorvelioCountersControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LorvelioCountersControl.Name = "LorvelioCountersControl";
            this.LorvelioCountersControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            this.LorvelioCountersControl.ShowToolNumber = false;
            this.LorvelioCountersControl.ShowLineLabel = false;
            this.LorvelioCountersControl.ShowPartID = false;
            this.LorvelioCountersControl.ShowPalletID = false;
            this.LorvelioCountersControl.ShowOperatorID = false;
            this.LorvelioCountersControl.ShowSetupID = false;
            this.LorvelioCountersControl.ShowMaintenanceID = false;
            this.LorvelioCountersControl.ShowMaterial = false;
            this.LorvelioCountersControl.ShowWorkHoldingID = false;
            this.LorvelioCountersControl.ShowWorkOffset = false;
            this.LorvelioCountersControl.ShowFunctionalMode = false;
            this.LorvelioCountersControl.ShowOffsetDiameter = false;
            this.LorvelioCountersControl.ShowOffsetLength = false;
            this.LorvelioCountersControl.ShowControlPower = false;
            this.LorvelioCountersControl.ShowEndOfAuxiliaryBar = false;
            this.LorvelioCountersControl.ShowEndOfPrimaryBar = false;
            this.LorvelioCountersControl.ShowLinePower = false;
            this.LorvelioCountersControl.ShowLoaded = false;
            this.LorvelioCountersControl.ShowOperating = false;
            this.LorvelioCountersControl.ShowPowerState = false;
            this.LorvelioCountersControl.ShowPowered = false;
            this.LorvelioCountersControl.ShowWorking = false;
            // 
            // LorvelioSpindleFeedRapidControl
            // 
            this.LorvelioSpindleFeedRapidControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LorvelioSpindleFeedRapidControl.Name = "LorvelioSpindleFeedRapidControl";
            this.LorvelioSpindleFeedRapidControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            this.LorvelioSpindleFeedRapidControl.ShowRapidOverride = false;
            // 
            // LorvelioDigitalIOControl
            // 
            this.LorvelioDigitalIOControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LorvelioDigitalIOControl.Name = "LorvelioDigitalIOControl";
            this.LorvelioDigitalIOControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            this.LorvelioDigitalIOControl.AddressTypes.AddRange(new string[] { "Input", "Output" });
            this.LorvelioDigitalIOControl.BitFieldSize = Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl.AddressSize.Word;
            this.LorvelioDigitalIOControl.DisplayAddressType = true;
            // 
            // LorvelioVariablesRows
            // 
            this.LorvelioVariablesRows.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LorvelioVariablesRows.Name = "LorvelioVariablesRows";
            this.LorvelioVariablesRows.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // LorvelioConfigSetupControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.LorvelioTabControl);
            this.Name = "LorvelioConfigSetupControl";
            this.Size = new System.Drawing.Size(720, 560);
            this.LorvelioTabControl.ResumeLayout(false);
            this.MachineTableLayoutPanel.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.TabControl LorvelioTabControl;
        private System.Windows.Forms.TabPage MachineTabPage;
        private System.Windows.Forms.TabPage MachineStatusTabPage;
        private System.Windows.Forms.TabPage OverrideTabPage;
        private System.Windows.Forms.TabPage CountersTabPage;
        private System.Windows.Forms.TabPage SpindleFeedTabPage;
        private System.Windows.Forms.TabPage DigitalIOTabPage;
        private System.Windows.Forms.TabPage VariablesTabPage;
        private System.Windows.Forms.TableLayoutPanel MachineTableLayoutPanel;
        private LorvelioComponent_21.GUIComponents.LorvelioRowsControl LorvelioMachineRows;
        private Predator.CNCService.Plugins.Standard_GUI.PollTimersControl LorvelioPollTimersControl;
        private Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl LorvelioConnectionMachineStatusControl;
        private Predator.CNCService.Plugins.Standard_GUI.MachineStatusControl LorvelioMachineStatusControl;
        private LorvelioComponent_21.GUIComponents.LorvelioRowsControl LorvelioOverrideRows;
        private Predator.CNCService.Plugins.Standard_GUI.CountersControl LorvelioCountersControl;
        private Predator.CNCService.Plugins.Standard_GUI.SpindleFeedRapidControl LorvelioSpindleFeedRapidControl;
        private Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl LorvelioDigitalIOControl;
        private LorvelioComponent_21.GUIComponents.LorvelioRowsControl LorvelioVariablesRows;
    }
}
