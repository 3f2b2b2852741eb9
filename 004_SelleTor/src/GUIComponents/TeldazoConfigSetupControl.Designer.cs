namespace SelleTor.GUIComponents
{
   partial class TeldazoConfigSetupControl
{
      /// <summary>
      /// Required designer variable.
      /// </summary>
      private System.ComponentModel.IContainer components = null;

      /// <summary>
      /// Required method for Designer support - do not modify
      /// the contents of this method with the code editor.
      /// </summary>
      private void InitializeComponent()
      {
         this.components = new System.ComponentModel.Container();
         this.ToolTips = new System.Windows.Forms.ToolTip(this.components);
this.TeldazoIPAddressTextBox = new Predator.GUI.PingAddressBox();
         this.ConfigurationTabControl = new System.Windows.Forms.TabControl();
         this.MachineConnectionTabPage = new System.Windows.Forms.TabPage();
         this.MachineConnectionTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
this.TeldazoConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl();
         this.AddressLabel = new System.Windows.Forms.Label();
         this.TeldazoPollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl();
         this.MachineStatusTabPage = new System.Windows.Forms.TabPage();
         this.MachineStatusTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
this.TeldazoMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.MachineStatusControl();
         this.SpindleFeedAndRapidTabPage = new System.Windows.Forms.TabPage();
this.TeldazoSpindleFeedRapidControl = new Predator.CNCService.Plugins.Standard_GUI.SpindleFeedRapidControl();
         this.CountersTabPage = new System.Windows.Forms.TabPage();
this.TeldazoCountersPageControl = new Predator.CNCService.Plugins.Standard_GUI.CountersControl();
         this.ProgramOverrideTabPage = new System.Windows.Forms.TabPage();
         this.TeldazoProgramOverride = new Predator.CNCService.Plugins.Standard_GUI.ProgramOverrideControl();
         this.ConfigurationTabControl.SuspendLayout();
         this.MachineConnectionTabPage.SuspendLayout();
         this.MachineConnectionTableLayoutPanel.SuspendLayout();
         this.MachineStatusTabPage.SuspendLayout();
         this.MachineStatusTableLayoutPanel.SuspendLayout();
         this.SpindleFeedAndRapidTabPage.SuspendLayout();
         this.CountersTabPage.SuspendLayout();
         this.ProgramOverrideTabPage.SuspendLayout();
         this.SuspendLayout();
         // 
         // ToolTips
         // 
         this.ToolTips.IsBalloon = true;
         // 
         // TeldazoIPAddressTextBox
         // 
         this.TeldazoIPAddressTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
         this.TeldazoIPAddressTextBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
         this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.TeldazoIPAddressTextBox, 4);
         this.TeldazoIPAddressTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
         this.TeldazoIPAddressTextBox.Location = new System.Drawing.Point(250, 38);
         this.TeldazoIPAddressTextBox.Margin = new System.Windows.Forms.Padding(0);
         this.TeldazoIPAddressTextBox.MinimumSize = new System.Drawing.Size(204, 38);
         this.TeldazoIPAddressTextBox.Multiline = false;
         this.TeldazoIPAddressTextBox.Name = "TeldazoIPAddressTextBox";
         this.TeldazoIPAddressTextBox.Size = new System.Drawing.Size(926, 38);
         this.TeldazoIPAddressTextBox.TabIndex = 4;
         this.ToolTips.SetToolTip(this.TeldazoIPAddressTextBox, "Address of Teldazo Machine Resource");
         this.TeldazoIPAddressTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
         // 
         // ConfigurationTabControl
         // 
         this.ConfigurationTabControl.Controls.Add(this.MachineConnectionTabPage);
         this.ConfigurationTabControl.Controls.Add(this.MachineStatusTabPage);
         this.ConfigurationTabControl.Controls.Add(this.SpindleFeedAndRapidTabPage);
         this.ConfigurationTabControl.Controls.Add(this.CountersTabPage);
         this.ConfigurationTabControl.Controls.Add(this.ProgramOverrideTabPage);
         this.ConfigurationTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
         this.ConfigurationTabControl.Location = new System.Drawing.Point(0, 0);
         this.ConfigurationTabControl.Margin = new System.Windows.Forms.Padding(0);
         this.ConfigurationTabControl.Name = "ConfigurationTabControl";
         this.ConfigurationTabControl.SelectedIndex = 0;
         this.ConfigurationTabControl.Size = new System.Drawing.Size(1192, 981);
         this.ConfigurationTabControl.TabIndex = 0;
         // 
         // MachineConnectionTabPage
         // 
         this.MachineConnectionTabPage.BackColor = System.Drawing.SystemColors.Control;
         this.MachineConnectionTabPage.Controls.Add(this.MachineConnectionTableLayoutPanel);
         this.MachineConnectionTabPage.Location = new System.Drawing.Point(8, 39);
         this.MachineConnectionTabPage.Margin = new System.Windows.Forms.Padding(0);
         this.MachineConnectionTabPage.Name = "MachineConnectionTabPage";
         this.MachineConnectionTabPage.Size = new System.Drawing.Size(1176, 934);
         this.MachineConnectionTabPage.TabIndex = 0;
         this.MachineConnectionTabPage.Text = "Connection";
         // 
         // MachineConnectionTableLayoutPanel
         // 
         this.MachineConnectionTableLayoutPanel.BackColor = System.Drawing.SystemColors.Control;
         this.MachineConnectionTableLayoutPanel.ColumnCount = 5;
         this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250F));
         this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.08126F));
         this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 21.01842F));
         this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 28.81907F));
         this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.08126F));
         this.MachineConnectionTableLayoutPanel.Controls.Add(this.TeldazoConnectionMachineStatusControl, 0, 8);
         this.MachineConnectionTableLayoutPanel.Controls.Add(this.TeldazoIPAddressTextBox, 1, 1);
         this.MachineConnectionTableLayoutPanel.Controls.Add(this.AddressLabel, 0, 1);
         this.MachineConnectionTableLayoutPanel.Controls.Add(this.TeldazoPollTimersControl, 0, 2);
         this.MachineConnectionTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
         this.MachineConnectionTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
         this.MachineConnectionTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
         this.MachineConnectionTableLayoutPanel.Name = "MachineConnectionTableLayoutPanel";
         this.MachineConnectionTableLayoutPanel.RowCount = 11;
         this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
         this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
         this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
         this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
         this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
         this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
         this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
         this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
         this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
         this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
         this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
         this.MachineConnectionTableLayoutPanel.Size = new System.Drawing.Size(1176, 934);
         this.MachineConnectionTableLayoutPanel.TabIndex = 0;
         // 
         // TeldazoConnectionMachineStatusControl
         // 
         this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.TeldazoConnectionMachineStatusControl, 5);
         this.TeldazoConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
         this.TeldazoConnectionMachineStatusControl.Location = new System.Drawing.Point(0, 343);
         this.TeldazoConnectionMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
         this.TeldazoConnectionMachineStatusControl.Name = "TeldazoConnectionMachineStatusControl";
         this.TeldazoConnectionMachineStatusControl.ShowUnavailable = false;
         this.TeldazoConnectionMachineStatusControl.Size = new System.Drawing.Size(1176, 192);
         this.TeldazoConnectionMachineStatusControl.TabIndex = 11;
         this.TeldazoConnectionMachineStatusControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
         // 
         // AddressLabel
         // 
         this.AddressLabel.AutoSize = true;
         this.AddressLabel.Dock = System.Windows.Forms.DockStyle.Fill;
         this.AddressLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
         this.AddressLabel.Location = new System.Drawing.Point(6, 44);
         this.AddressLabel.Margin = new System.Windows.Forms.Padding(6);
         this.AddressLabel.Name = "AddressLabel";
         this.AddressLabel.Size = new System.Drawing.Size(238, 38);
         this.AddressLabel.TabIndex = 1;
         this.AddressLabel.Text = "Teldazo IP Address";
         this.AddressLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
         // 
         // TeldazoPollTimersControl
         // 
         this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.TeldazoPollTimersControl, 3);
         this.TeldazoPollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
         this.TeldazoPollTimersControl.Location = new System.Drawing.Point(12, 158);
         this.TeldazoPollTimersControl.Margin = new System.Windows.Forms.Padding(12);
         this.TeldazoPollTimersControl.Name = "TeldazoPollTimersControl";
         this.TeldazoPollTimersControl.ShowTimeout = true;
         this.TeldazoPollTimersControl.Size = new System.Drawing.Size(652, 135);
         this.TeldazoPollTimersControl.TabIndex = 18;
         this.TeldazoPollTimersControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
         // 
         // MachineStatusTabPage
         // 
         this.MachineStatusTabPage.AutoScroll = true;
         this.MachineStatusTabPage.BackColor = System.Drawing.SystemColors.Control;
         this.MachineStatusTabPage.Controls.Add(this.MachineStatusTableLayoutPanel);
         this.MachineStatusTabPage.Location = new System.Drawing.Point(8, 39);
         this.MachineStatusTabPage.Margin = new System.Windows.Forms.Padding(0);
         this.MachineStatusTabPage.Name = "MachineStatusTabPage";
         this.MachineStatusTabPage.Size = new System.Drawing.Size(1176, 934);
         this.MachineStatusTabPage.TabIndex = 1;
         this.MachineStatusTabPage.Text = "Status";
         // 
         // MachineStatusTableLayoutPanel
         // 
         this.MachineStatusTableLayoutPanel.AutoSize = true;
         this.MachineStatusTableLayoutPanel.ColumnCount = 1;
         this.MachineStatusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
         this.MachineStatusTableLayoutPanel.Controls.Add(this.TeldazoMachineStatusControl, 0, 0);
         this.MachineStatusTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
         this.MachineStatusTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
         this.MachineStatusTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
         this.MachineStatusTableLayoutPanel.Name = "MachineStatusTableLayoutPanel";
         this.MachineStatusTableLayoutPanel.RowCount = 2;
         this.MachineStatusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
         this.MachineStatusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
         this.MachineStatusTableLayoutPanel.Size = new System.Drawing.Size(1176, 934);
         this.MachineStatusTableLayoutPanel.TabIndex = 37;
         // 
         // TeldazoMachineStatusControl
         // 
this.TeldazoMachineStatusControl.AlarmText = "CNC Alarm";
         this.TeldazoMachineStatusControl.AutoScroll = true;
         this.TeldazoMachineStatusControl.AutoSize = true;
         this.TeldazoMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
         this.TeldazoMachineStatusControl.Location = new System.Drawing.Point(0, 0);
         this.TeldazoMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
         this.TeldazoMachineStatusControl.MinimumSize = new System.Drawing.Size(600, 827);
         this.TeldazoMachineStatusControl.Name = "TeldazoMachineStatusControl";
         this.TeldazoMachineStatusControl.OverrideOptions = null;
         this.TeldazoMachineStatusControl.OverrideStatusColor = System.Drawing.Color.Green;
         this.TeldazoMachineStatusControl.ShowIdle = false;
         this.TeldazoMachineStatusControl.ShowJog = false;
         this.TeldazoMachineStatusControl.ShowManual = false;
         this.TeldazoMachineStatusControl.ShowOverride = false;
         this.TeldazoMachineStatusControl.Size = new System.Drawing.Size(1176, 827);
         this.TeldazoMachineStatusControl.StatusOverrideType = null;
         this.TeldazoMachineStatusControl.StatusToOverride = null;
         this.TeldazoMachineStatusControl.StatusToOverrideEnabled = false;
         this.TeldazoMachineStatusControl.TabIndex = 0;
         this.TeldazoMachineStatusControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
         // 
         // SpindleFeedAndRapidTabPage
         // 
         this.SpindleFeedAndRapidTabPage.BackColor = System.Drawing.SystemColors.Control;
         this.SpindleFeedAndRapidTabPage.Controls.Add(this.TeldazoSpindleFeedRapidControl);
         this.SpindleFeedAndRapidTabPage.Location = new System.Drawing.Point(8, 39);
         this.SpindleFeedAndRapidTabPage.Margin = new System.Windows.Forms.Padding(0);
         this.SpindleFeedAndRapidTabPage.Name = "SpindleFeedAndRapidTabPage";
         this.SpindleFeedAndRapidTabPage.Size = new System.Drawing.Size(1176, 934);
         this.SpindleFeedAndRapidTabPage.TabIndex = 2;
         this.SpindleFeedAndRapidTabPage.Text = "Spindle, Feed & Rapid";
         // 
         // TeldazoSpindleFeedRapidControl
         // 
         this.TeldazoSpindleFeedRapidControl.Dock = System.Windows.Forms.DockStyle.Fill;
         this.TeldazoSpindleFeedRapidControl.Location = new System.Drawing.Point(0, 0);
         this.TeldazoSpindleFeedRapidControl.Margin = new System.Windows.Forms.Padding(0);
         this.TeldazoSpindleFeedRapidControl.Name = "TeldazoSpindleFeedRapidControl";
         this.TeldazoSpindleFeedRapidControl.Size = new System.Drawing.Size(1176, 934);
         this.TeldazoSpindleFeedRapidControl.TabIndex = 0;
         this.TeldazoSpindleFeedRapidControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
         // 
         // CountersTabPage
         // 
         this.CountersTabPage.BackColor = System.Drawing.SystemColors.Control;
         this.CountersTabPage.Controls.Add(this.TeldazoCountersPageControl);
         this.CountersTabPage.Location = new System.Drawing.Point(8, 39);
         this.CountersTabPage.Margin = new System.Windows.Forms.Padding(0);
         this.CountersTabPage.Name = "CountersTabPage";
         this.CountersTabPage.Size = new System.Drawing.Size(1176, 934);
         this.CountersTabPage.TabIndex = 3;
         this.CountersTabPage.Text = "Counters";
         // 
         // TeldazoCountersPageControl
         // 
         this.TeldazoCountersPageControl.Dock = System.Windows.Forms.DockStyle.Fill;
         this.TeldazoCountersPageControl.Location = new System.Drawing.Point(0, 0);
         this.TeldazoCountersPageControl.Margin = new System.Windows.Forms.Padding(0);
         this.TeldazoCountersPageControl.Name = "TeldazoCountersPageControl";
         this.TeldazoCountersPageControl.ShowNameOfCounter = false;
         this.TeldazoCountersPageControl.ShowOperatorID = false;
         this.TeldazoCountersPageControl.ShowPalletID = false;
         this.TeldazoCountersPageControl.ShowPartID = false;
         this.TeldazoCountersPageControl.Size = new System.Drawing.Size(1176, 934);
         this.TeldazoCountersPageControl.TabIndex = 0;
         this.TeldazoCountersPageControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
         // 
         // ProgramOverrideTabPage
         // 
         this.ProgramOverrideTabPage.BackColor = System.Drawing.SystemColors.Control;
         this.ProgramOverrideTabPage.Controls.Add(this.TeldazoProgramOverride);
         this.ProgramOverrideTabPage.Location = new System.Drawing.Point(8, 39);
         this.ProgramOverrideTabPage.Margin = new System.Windows.Forms.Padding(0);
         this.ProgramOverrideTabPage.Name = "ProgramOverrideTabPage";
         this.ProgramOverrideTabPage.Size = new System.Drawing.Size(1176, 934);
         this.ProgramOverrideTabPage.TabIndex = 6;
         this.ProgramOverrideTabPage.Text = "Program Override";
         // 
         // TeldazoProgramOverride
         // 
         this.TeldazoProgramOverride.Dock = System.Windows.Forms.DockStyle.Fill;
         this.TeldazoProgramOverride.Location = new System.Drawing.Point(0, 0);
         this.TeldazoProgramOverride.Margin = new System.Windows.Forms.Padding(0);
         this.TeldazoProgramOverride.Name = "TeldazoProgramOverride";
         this.TeldazoProgramOverride.ShowNumber = false;
         this.TeldazoProgramOverride.Size = new System.Drawing.Size(1176, 934);
         this.TeldazoProgramOverride.StatusItems.Add("Cycle");
         this.TeldazoProgramOverride.StatusItems.Add("Paused");
         this.TeldazoProgramOverride.StatusItems.Add("Auto");
         this.TeldazoProgramOverride.StatusItems.Add("Handle");
         this.TeldazoProgramOverride.StatusItems.Add("MDI");
         this.TeldazoProgramOverride.StatusItems.Add("Edit");
         this.TeldazoProgramOverride.StatusItems.Add("Single Block");
         this.TeldazoProgramOverride.StatusItems.Add("Feed Hold");
         this.TeldazoProgramOverride.StatusItems.Add("Idle");
         this.TeldazoProgramOverride.StatusItems.Add("Program Override");
         this.TeldazoProgramOverride.TabIndex = 0;
         this.TeldazoProgramOverride.SettingsChanged += new System.EventHandler(this.OverrideControl_SettingsChanged);
         // 
         // TeldazoConfigSetupControl
         // 
         this.AutoScaleDimensions = new System.Drawing.SizeF(12F, 25F);
         this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
         this.AutoScroll = true;
         this.AutoScrollMinSize = new System.Drawing.Size(500, 510);
         this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
         this.Controls.Add(this.ConfigurationTabControl);
         this.DoubleBuffered = true;
         this.Margin = new System.Windows.Forms.Padding(0);
         this.Name = "TeldazoConfigSetupControl";
         this.Size = new System.Drawing.Size(1192, 981);
         this.ConfigurationTabControl.ResumeLayout(false);
         this.MachineConnectionTabPage.ResumeLayout(false);
         this.MachineConnectionTableLayoutPanel.ResumeLayout(false);
         this.MachineConnectionTableLayoutPanel.PerformLayout();
         this.MachineStatusTabPage.ResumeLayout(false);
         this.MachineStatusTabPage.PerformLayout();
         this.MachineStatusTableLayoutPanel.ResumeLayout(false);
         this.MachineStatusTableLayoutPanel.PerformLayout();
         this.SpindleFeedAndRapidTabPage.ResumeLayout(false);
         this.CountersTabPage.ResumeLayout(false);
         this.ProgramOverrideTabPage.ResumeLayout(false);
         this.ResumeLayout(false);

      }


      private System.Windows.Forms.ToolTip ToolTips;
      private System.Windows.Forms.TabControl ConfigurationTabControl;
      private System.Windows.Forms.TabPage MachineConnectionTabPage;
      private System.Windows.Forms.TabPage MachineStatusTabPage;
      private System.Windows.Forms.TabPage SpindleFeedAndRapidTabPage;
      private System.Windows.Forms.TabPage CountersTabPage;
      private System.Windows.Forms.TableLayoutPanel MachineConnectionTableLayoutPanel;
      private Predator.CNCService.Plugins.Standard_GUI.CountersControl TeldazoCountersPageControl;
      private Predator.CNCService.Plugins.Standard_GUI.SpindleFeedRapidControl TeldazoSpindleFeedRapidControl;
      private System.Windows.Forms.TableLayoutPanel MachineStatusTableLayoutPanel;
      private Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl TeldazoConnectionMachineStatusControl;
      private Predator.CNCService.Plugins.Standard_GUI.MachineStatusControl TeldazoMachineStatusControl;
      private Predator.GUI.PingAddressBox TeldazoIPAddressTextBox;
      private System.Windows.Forms.Label AddressLabel;
      private System.Windows.Forms.TabPage ProgramOverrideTabPage;
      private Predator.CNCService.Plugins.Standard_GUI.ProgramOverrideControl TeldazoProgramOverride;
      private Predator.CNCService.Plugins.Standard_GUI.PollTimersControl TeldazoPollTimersControl;
   }
}
