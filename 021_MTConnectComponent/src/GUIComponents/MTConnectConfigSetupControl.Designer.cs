#pragma warning disable 1591

namespace MTConnectComponent.GUIComponents {
	partial class MTConnectConfigSetupControl {
		/// <summary>
		/// Method required for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MTConnectConfigSetupControl));
            this.ToolTips = new System.Windows.Forms.ToolTip(this.components);
            this.ConfigTabControl = new System.Windows.Forms.TabControl();
            this.MachineConnectionTabPage = new System.Windows.Forms.TabPage();
            this.MachineConnectionTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.MachineURLAddressTextBox = new Predator.GUI.PingAddressBox();
            this.MachineURLLabel = new System.Windows.Forms.Label();
            this.MTConnectConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl();
            this.PathLabel = new System.Windows.Forms.Label();
            this.PathTextBox = new System.Windows.Forms.TextBox();
            this.ControllerModeMissingEnabledCheckBox = new System.Windows.Forms.CheckBox();
            this.BrowseMachineButton = new System.Windows.Forms.Button();
            this.MTConnectPollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl();
            this.MachineStatusTabPage = new System.Windows.Forms.TabPage();
            this.MachineStatusTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.SpindleStyleLabel = new System.Windows.Forms.Label();
            this.SpindleHandlingStyleComboBox = new System.Windows.Forms.ComboBox();
            this.MTConnectMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.MachineStatusControl();
            this.VersionDynamicPanel = new Predator.GUI.DynamicPanel();
            this.Version1_1TabPage = new System.Windows.Forms.TabPage();
            this.Version1_1TableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.SemiAutoStopped1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.MDIStopped1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.ManualStopped1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.AutoStopped1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.StoppedLabel = new System.Windows.Forms.Label();
            this.SemiAutoInterrupted1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.MDIInterrupted1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.ManualInterrupted1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.AutoInterrupted1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.Interrupted1_1Label = new System.Windows.Forms.Label();
            this.SemiAutoActive1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.MDIActive1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.ManualActive1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.AutoActive1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.Active1_1Label = new System.Windows.Forms.Label();
            this.SemiAutoReady1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.MDIReady1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.ManualReady1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.AutoReady1_1TextBox = new Predator.GUI.HighlightTextBox();
            this.Ready1_1Label = new System.Windows.Forms.Label();
            this.SemiAuto1_1Label = new System.Windows.Forms.Label();
            this.MDI1_1Label = new System.Windows.Forms.Label();
            this.Manual1_1Label = new System.Windows.Forms.Label();
            this.Auto1_1Label = new System.Windows.Forms.Label();
            this.Version1_2TabPage = new System.Windows.Forms.TabPage();
            this.Version1_2TableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.Auto1_2Label = new System.Windows.Forms.Label();
            this.Manual1_2Label = new System.Windows.Forms.Label();
            this.MDI1_2Label = new System.Windows.Forms.Label();
            this.SemiAuto1_2Label = new System.Windows.Forms.Label();
            this.FeedHold1_2Label = new System.Windows.Forms.Label();
            this.Ready1_2Label = new System.Windows.Forms.Label();
            this.Active1_2Label = new System.Windows.Forms.Label();
            this.Interrupted1_2Label = new System.Windows.Forms.Label();
            this.Stopped1_2Label = new System.Windows.Forms.Label();
            this.AutoReady1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.ManualReady1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.MDIReady1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.SemiAutoReady1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.FeedHoldReady1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.AutoActive1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.ManualActive1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.MDIActive1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.SemiAutoActive1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.FeedHoldActive1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.AutoInterrupted1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.ManualInterrupted1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.MDIInterrupted1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.SemiAutoInterrupted1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.FeedHoldInterrupted1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.AutoStopped1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.ManualStopped1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.MDIStopped1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.SemiAutoStopped1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.FeedHoldStopped1_2TextBox = new Predator.GUI.HighlightTextBox();
            this.Version1_4TabPage = new System.Windows.Forms.TabPage();
            this.MTConnect1_4GridControl = new MTConnectComponent.GUIComponents.MTConnect1_4SpindleGridControl();
            this.Version1_3TabPage = new System.Windows.Forms.TabPage();
            this.MTConnect1_3GridControl = new MTConnectComponent.GUIComponents.MTConnect1_3SpindleGridControl();
            this.MTConnectVersionLabel = new System.Windows.Forms.Label();
            this.VersionSelectComboBox = new System.Windows.Forms.ComboBox();
            this.MTConnect1_3Spindle2StatusTabPage = new System.Windows.Forms.TabPage();
            this.MTConnect1_3Spindle2GridControl = new MTConnectComponent.GUIComponents.MTConnect1_3SpindleGridControl();
            this.MTConnect1_3Spindle3StatusTabPage = new System.Windows.Forms.TabPage();
            this.MTConnect1_3Spindle3GridControl = new MTConnectComponent.GUIComponents.MTConnect1_3SpindleGridControl();
            this.MTConnect1_3Spindle4StatusTabPage = new System.Windows.Forms.TabPage();
            this.MTConnect1_3Spindle4GridControl = new MTConnectComponent.GUIComponents.MTConnect1_3SpindleGridControl();
            this.MTConnect1_3Spindle5StatusTabPage = new System.Windows.Forms.TabPage();
            this.MTConnect1_3Spindle5GridControl = new MTConnectComponent.GUIComponents.MTConnect1_3SpindleGridControl();
            this.MTConnect1_4Spindle2StatusTabPage = new System.Windows.Forms.TabPage();
            this.MTConnect1_4Spindle2GridControl = new MTConnectComponent.GUIComponents.MTConnect1_4SpindleGridControl();
            this.MTConnect1_4Spindle3StatusTabPage = new System.Windows.Forms.TabPage();
            this.MTConnect1_4Spindle3GridControl = new MTConnectComponent.GUIComponents.MTConnect1_4SpindleGridControl();
            this.MTConnect1_4Spindle4StatusTabPage = new System.Windows.Forms.TabPage();
            this.MTConnect1_4Spindle4GridControl = new MTConnectComponent.GUIComponents.MTConnect1_4SpindleGridControl();
            this.MTConnect1_4Spindle5StatusTabPage = new System.Windows.Forms.TabPage();
            this.MTConnect1_4Spindle5GridControl = new MTConnectComponent.GUIComponents.MTConnect1_4SpindleGridControl();
            this.SpindleFeedRapidTabPage = new System.Windows.Forms.TabPage();
            this.MTConnectSpindleFeedRapidControl = new Predator.CNCService.Plugins.Standard_GUI.SpindleFeedRapidControl();
            this.CountersTabPage = new System.Windows.Forms.TabPage();
            this.MTConnectCountersControl = new Predator.CNCService.Plugins.Standard_GUI.CountersControl();
            this.Tag1To10TabPage = new System.Windows.Forms.TabPage();
            this.Tag1To10Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Tag11To20TabPage = new System.Windows.Forms.TabPage();
            this.Tag11To20Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Tags21To30TabPage = new System.Windows.Forms.TabPage();
            this.Tag21To30Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Tag31To40TabPage = new System.Windows.Forms.TabPage();
            this.Tag31To40Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Tag41To50TabPage = new System.Windows.Forms.TabPage();
            this.Tag41To50Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Threshold1To10TabPage = new System.Windows.Forms.TabPage();
            this.TagThreshold1To10Control = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.Threshold11To20TabPage = new System.Windows.Forms.TabPage();
            this.TagThreshold11To20Control = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.Threshold21To30TabPage = new System.Windows.Forms.TabPage();
            this.TagThreshold21To30Control = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.Threshold31To40TabPage = new System.Windows.Forms.TabPage();
            this.TagThreshold31To40Control = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.Threshold41To50TabPage = new System.Windows.Forms.TabPage();
            this.TagThreshold41To50Control = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.predatorRichTextBox1 = new Predator.GUI.HighlightTextBox();
            this.predatorRichTextBox3 = new Predator.GUI.HighlightTextBox();
            this.predatorRichTextBox5 = new Predator.GUI.HighlightTextBox();
            this.ConfigTabControl.SuspendLayout();
            this.MachineConnectionTabPage.SuspendLayout();
            this.MachineConnectionTableLayoutPanel.SuspendLayout();
            this.MachineStatusTabPage.SuspendLayout();
            this.MachineStatusTableLayoutPanel.SuspendLayout();
            this.VersionDynamicPanel.SuspendLayout();
            this.Version1_1TabPage.SuspendLayout();
            this.Version1_1TableLayoutPanel.SuspendLayout();
            this.Version1_2TabPage.SuspendLayout();
            this.Version1_2TableLayoutPanel.SuspendLayout();
            this.Version1_4TabPage.SuspendLayout();
            this.Version1_3TabPage.SuspendLayout();
            this.MTConnect1_3Spindle2StatusTabPage.SuspendLayout();
            this.MTConnect1_3Spindle3StatusTabPage.SuspendLayout();
            this.MTConnect1_3Spindle4StatusTabPage.SuspendLayout();
            this.MTConnect1_3Spindle5StatusTabPage.SuspendLayout();
            this.MTConnect1_4Spindle2StatusTabPage.SuspendLayout();
            this.MTConnect1_4Spindle3StatusTabPage.SuspendLayout();
            this.MTConnect1_4Spindle4StatusTabPage.SuspendLayout();
            this.MTConnect1_4Spindle5StatusTabPage.SuspendLayout();
            this.SpindleFeedRapidTabPage.SuspendLayout();
            this.CountersTabPage.SuspendLayout();
            this.Tag1To10TabPage.SuspendLayout();
            this.Tag11To20TabPage.SuspendLayout();
            this.Tags21To30TabPage.SuspendLayout();
            this.Tag31To40TabPage.SuspendLayout();
            this.Tag41To50TabPage.SuspendLayout();
            this.Threshold1To10TabPage.SuspendLayout();
            this.Threshold11To20TabPage.SuspendLayout();
            this.Threshold21To30TabPage.SuspendLayout();
            this.Threshold31To40TabPage.SuspendLayout();
            this.Threshold41To50TabPage.SuspendLayout();
            this.SuspendLayout();
            // 
            // ToolTips
            // 
            this.ToolTips.AutomaticDelay = 900;
            this.ToolTips.IsBalloon = true;
            // 
            // MachineURLAddressTextBox
            // 
            this.MachineURLAddressTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.MachineURLAddressTextBox, 4);
            this.MachineURLAddressTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineURLAddressTextBox.Location = new System.Drawing.Point(256, 43);
            this.MachineURLAddressTextBox.Margin = new System.Windows.Forms.Padding(6);
            this.MachineURLAddressTextBox.MinimumSize = new System.Drawing.Size(204, 38);
            this.MachineURLAddressTextBox.Name = "MachineURLAddressTextBox";
            this.MachineURLAddressTextBox.Size = new System.Drawing.Size(764, 44);
            this.MachineURLAddressTextBox.TabIndex = 1;
            this.ToolTips.SetToolTip(this.MachineURLAddressTextBox, "Address of MTConnect Machine Resource");
            this.MachineURLAddressTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.MachineURLAddressTextBox_KeyPress);
            // 
            // ConfigTabControl
            // 
            this.ConfigTabControl.Controls.Add(this.MachineConnectionTabPage);
            this.ConfigTabControl.Controls.Add(this.MachineStatusTabPage);
            this.ConfigTabControl.Controls.Add(this.MTConnect1_3Spindle2StatusTabPage);
            this.ConfigTabControl.Controls.Add(this.MTConnect1_3Spindle3StatusTabPage);
            this.ConfigTabControl.Controls.Add(this.MTConnect1_3Spindle4StatusTabPage);
            this.ConfigTabControl.Controls.Add(this.MTConnect1_3Spindle5StatusTabPage);
            this.ConfigTabControl.Controls.Add(this.MTConnect1_4Spindle2StatusTabPage);
            this.ConfigTabControl.Controls.Add(this.MTConnect1_4Spindle3StatusTabPage);
            this.ConfigTabControl.Controls.Add(this.MTConnect1_4Spindle4StatusTabPage);
            this.ConfigTabControl.Controls.Add(this.MTConnect1_4Spindle5StatusTabPage);
            this.ConfigTabControl.Controls.Add(this.SpindleFeedRapidTabPage);
            this.ConfigTabControl.Controls.Add(this.CountersTabPage);
            this.ConfigTabControl.Controls.Add(this.Tag1To10TabPage);
            this.ConfigTabControl.Controls.Add(this.Tag11To20TabPage);
            this.ConfigTabControl.Controls.Add(this.Tags21To30TabPage);
            this.ConfigTabControl.Controls.Add(this.Tag31To40TabPage);
            this.ConfigTabControl.Controls.Add(this.Tag41To50TabPage);
            this.ConfigTabControl.Controls.Add(this.Threshold1To10TabPage);
            this.ConfigTabControl.Controls.Add(this.Threshold11To20TabPage);
            this.ConfigTabControl.Controls.Add(this.Threshold21To30TabPage);
            this.ConfigTabControl.Controls.Add(this.Threshold31To40TabPage);
            this.ConfigTabControl.Controls.Add(this.Threshold41To50TabPage);
            this.ConfigTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ConfigTabControl.Location = new System.Drawing.Point(0, 0);
            this.ConfigTabControl.Margin = new System.Windows.Forms.Padding(0);
            this.ConfigTabControl.Name = "ConfigTabControl";
            this.ConfigTabControl.SelectedIndex = 0;
            this.ConfigTabControl.Size = new System.Drawing.Size(1206, 1615);
            this.ConfigTabControl.TabIndex = 0;
            // 
            // MachineConnectionTabPage
            // 
            this.MachineConnectionTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MachineConnectionTabPage.Controls.Add(this.MachineConnectionTableLayoutPanel);
            this.MachineConnectionTabPage.Location = new System.Drawing.Point(8, 39);
            this.MachineConnectionTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MachineConnectionTabPage.Name = "MachineConnectionTabPage";
            this.MachineConnectionTabPage.Size = new System.Drawing.Size(1190, 1568);
            this.MachineConnectionTabPage.TabIndex = 0;
            this.MachineConnectionTabPage.Text = "Connection";
            // 
            // MachineConnectionTableLayoutPanel
            // 
            this.MachineConnectionTableLayoutPanel.ColumnCount = 6;
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.MachineURLAddressTextBox, 1, 1);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.MachineURLLabel, 0, 1);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.MTConnectConnectionMachineStatusControl, 0, 6);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.PathLabel, 3, 3);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.PathTextBox, 4, 3);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.ControllerModeMissingEnabledCheckBox, 3, 4);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.BrowseMachineButton, 5, 1);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.MTConnectPollTimersControl, 0, 2);
            this.MachineConnectionTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineConnectionTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.MachineConnectionTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.MachineConnectionTableLayoutPanel.Name = "MachineConnectionTableLayoutPanel";
            this.MachineConnectionTableLayoutPanel.RowCount = 8;
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37F));
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
            this.MachineConnectionTableLayoutPanel.Size = new System.Drawing.Size(1190, 1568);
            this.MachineConnectionTableLayoutPanel.TabIndex = 0;
            // 
            // MachineURLLabel
            // 
            this.MachineURLLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineURLLabel.Location = new System.Drawing.Point(6, 37);
            this.MachineURLLabel.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.MachineURLLabel.Name = "MachineURLLabel";
            this.MachineURLLabel.Size = new System.Drawing.Size(238, 56);
            this.MachineURLLabel.TabIndex = 0;
            this.MachineURLLabel.Text = "Machine URL";
            this.MachineURLLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // MTConnectConnectionMachineStatusControl
            // 
            this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.MTConnectConnectionMachineStatusControl, 6);
            this.MTConnectConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnectConnectionMachineStatusControl.Location = new System.Drawing.Point(0, 277);
            this.MTConnectConnectionMachineStatusControl.Margin = new System.Windows.Forms.Padding(0, 6, 0, 6);
            this.MTConnectConnectionMachineStatusControl.Name = "MTConnectConnectionMachineStatusControl";
            this.MTConnectConnectionMachineStatusControl.Size = new System.Drawing.Size(1190, 221);
            this.MTConnectConnectionMachineStatusControl.TabIndex = 10;
            this.MTConnectConnectionMachineStatusControl.SettingsChanged += new System.EventHandler(this.MTConnectControl_SettingsChanged);
            // 
            // PathLabel
            // 
            this.PathLabel.AutoSize = true;
            this.PathLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.PathLabel.Location = new System.Drawing.Point(644, 149);
            this.PathLabel.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.PathLabel.Name = "PathLabel";
            this.PathLabel.Size = new System.Drawing.Size(182, 43);
            this.PathLabel.TabIndex = 4;
            this.PathLabel.Text = "Path";
            this.PathLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // PathTextBox
            // 
            this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.PathTextBox, 2);
            this.PathTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.PathTextBox.Location = new System.Drawing.Point(838, 155);
            this.PathTextBox.Margin = new System.Windows.Forms.Padding(6);
            this.PathTextBox.Name = "PathTextBox";
            this.PathTextBox.Size = new System.Drawing.Size(346, 31);
            this.PathTextBox.TabIndex = 5;
            this.PathTextBox.TextChanged += new System.EventHandler(this.MTConnectControl_SettingsChanged);
            this.PathTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // ControllerModeMissingEnabledCheckBox
            // 
            this.ControllerModeMissingEnabledCheckBox.AutoSize = true;
            this.ControllerModeMissingEnabledCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.ControllerModeMissingEnabledCheckBox, 3);
            this.ControllerModeMissingEnabledCheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ControllerModeMissingEnabledCheckBox.Location = new System.Drawing.Point(644, 198);
            this.ControllerModeMissingEnabledCheckBox.Margin = new System.Windows.Forms.Padding(6);
            this.ControllerModeMissingEnabledCheckBox.Name = "ControllerModeMissingEnabledCheckBox";
            this.ControllerModeMissingEnabledCheckBox.Size = new System.Drawing.Size(540, 29);
            this.ControllerModeMissingEnabledCheckBox.TabIndex = 9;
            this.ControllerModeMissingEnabledCheckBox.Text = "ControllerMode Missing";
            this.ControllerModeMissingEnabledCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.ControllerModeMissingEnabledCheckBox.UseVisualStyleBackColor = true;
            this.ControllerModeMissingEnabledCheckBox.CheckStateChanged += new System.EventHandler(this.ControllerModeMissingEnabledCheckBox_CheckStateChanged);
            // 
            // BrowseMachineButton
            // 
            this.BrowseMachineButton.Location = new System.Drawing.Point(1032, 43);
            this.BrowseMachineButton.Margin = new System.Windows.Forms.Padding(6);
            this.BrowseMachineButton.Name = "BrowseMachineButton";
            this.BrowseMachineButton.Size = new System.Drawing.Size(150, 44);
            this.BrowseMachineButton.TabIndex = 11;
            this.BrowseMachineButton.Text = "Browse...";
            this.BrowseMachineButton.UseVisualStyleBackColor = true;
            this.BrowseMachineButton.Click += new System.EventHandler(this.BrowseMachineButton_Click);
            // 
            // MTConnectPollTimersControl
            // 
            this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.MTConnectPollTimersControl, 3);
            this.MTConnectPollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnectPollTimersControl.Location = new System.Drawing.Point(0, 93);
            this.MTConnectPollTimersControl.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnectPollTimersControl.Name = "MTConnectPollTimersControl";
            this.MachineConnectionTableLayoutPanel.SetRowSpan(this.MTConnectPollTimersControl, 3);
            this.MTConnectPollTimersControl.ShowTimeout = true;
            this.MTConnectPollTimersControl.Size = new System.Drawing.Size(638, 140);
            this.MTConnectPollTimersControl.TabIndex = 13;
            this.MTConnectPollTimersControl.SettingsChanged += new System.EventHandler(this.MTConnectControl_SettingsChanged);
            // 
            // MachineStatusTabPage
            // 
            this.MachineStatusTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MachineStatusTabPage.Controls.Add(this.MachineStatusTableLayoutPanel);
            this.MachineStatusTabPage.Location = new System.Drawing.Point(8, 39);
            this.MachineStatusTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MachineStatusTabPage.Name = "MachineStatusTabPage";
            this.MachineStatusTabPage.Size = new System.Drawing.Size(1190, 1568);
            this.MachineStatusTabPage.TabIndex = 1;
            this.MachineStatusTabPage.Text = "Status";
            // 
            // MachineStatusTableLayoutPanel
            // 
            this.MachineStatusTableLayoutPanel.ColumnCount = 5;
            this.MachineStatusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250F));
            this.MachineStatusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.MachineStatusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.MachineStatusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.MachineStatusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.MachineStatusTableLayoutPanel.Controls.Add(this.SpindleStyleLabel, 2, 1);
            this.MachineStatusTableLayoutPanel.Controls.Add(this.SpindleHandlingStyleComboBox, 4, 1);
            this.MachineStatusTableLayoutPanel.Controls.Add(this.MTConnectMachineStatusControl, 0, 4);
            this.MachineStatusTableLayoutPanel.Controls.Add(this.VersionDynamicPanel, 0, 3);
            this.MachineStatusTableLayoutPanel.Controls.Add(this.MTConnectVersionLabel, 0, 1);
            this.MachineStatusTableLayoutPanel.Controls.Add(this.VersionSelectComboBox, 1, 1);
            this.MachineStatusTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineStatusTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.MachineStatusTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.MachineStatusTableLayoutPanel.Name = "MachineStatusTableLayoutPanel";
            this.MachineStatusTableLayoutPanel.RowCount = 6;
            this.MachineStatusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
            this.MachineStatusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineStatusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineStatusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineStatusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineStatusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
            this.MachineStatusTableLayoutPanel.Size = new System.Drawing.Size(1190, 1568);
            this.MachineStatusTableLayoutPanel.TabIndex = 0;
            // 
            // SpindleStyleLabel
            // 
            this.SpindleStyleLabel.AutoSize = true;
            this.MachineStatusTableLayoutPanel.SetColumnSpan(this.SpindleStyleLabel, 2);
            this.SpindleStyleLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SpindleStyleLabel.Location = new System.Drawing.Point(491, 38);
            this.SpindleStyleLabel.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.SpindleStyleLabel.Name = "SpindleStyleLabel";
            this.SpindleStyleLabel.Size = new System.Drawing.Size(458, 45);
            this.SpindleStyleLabel.TabIndex = 34;
            this.SpindleStyleLabel.Text = "Spindle Style:";
            this.SpindleStyleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // SpindleHandlingStyleComboBox
            // 
            this.SpindleHandlingStyleComboBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SpindleHandlingStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.SpindleHandlingStyleComboBox.FormattingEnabled = true;
            this.SpindleHandlingStyleComboBox.Items.AddRange(new object[] {
            "Default",
            "1 Spindle",
            "2 Spindles",
            "3 Spindles",
            "4 Spindles",
            "5 Spindles"});
            this.SpindleHandlingStyleComboBox.Location = new System.Drawing.Point(961, 44);
            this.SpindleHandlingStyleComboBox.Margin = new System.Windows.Forms.Padding(6);
            this.SpindleHandlingStyleComboBox.Name = "SpindleHandlingStyleComboBox";
            this.SpindleHandlingStyleComboBox.Size = new System.Drawing.Size(223, 33);
            this.SpindleHandlingStyleComboBox.TabIndex = 33;
            this.SpindleHandlingStyleComboBox.SelectedIndexChanged += new System.EventHandler(this.SpindleHandlingStyleComboBox_SelectedIndexChanged);
            // 
            // MTConnectMachineStatusControl
            // 
            this.MTConnectMachineStatusControl.AutoScroll = true;
            this.MTConnectMachineStatusControl.AutoSize = true;
            this.MachineStatusTableLayoutPanel.SetColumnSpan(this.MTConnectMachineStatusControl, 5);
            this.MTConnectMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnectMachineStatusControl.Location = new System.Drawing.Point(0, 612);
            this.MTConnectMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnectMachineStatusControl.MinimumSize = new System.Drawing.Size(600, 283);
            this.MTConnectMachineStatusControl.Name = "MTConnectMachineStatusControl";
            this.MTConnectMachineStatusControl.OverrideOptions = ((System.Collections.Generic.List<string>)(resources.GetObject("MTConnectMachineStatusControl.OverrideOptions")));
            this.MTConnectMachineStatusControl.OverrideStatusColor = System.Drawing.Color.Green;
            this.MTConnectMachineStatusControl.ShowAuto = false;
            this.MTConnectMachineStatusControl.ShowCycle = false;
            this.MTConnectMachineStatusControl.ShowEdit = false;
            this.MTConnectMachineStatusControl.ShowFeedHold = false;
            this.MTConnectMachineStatusControl.ShowHandle = false;
            this.MTConnectMachineStatusControl.ShowIdle = false;
            this.MTConnectMachineStatusControl.ShowInitToIdle = false;
            this.MTConnectMachineStatusControl.ShowJog = false;
            this.MTConnectMachineStatusControl.ShowManual = false;
            this.MTConnectMachineStatusControl.ShowMDI = false;
            this.MTConnectMachineStatusControl.ShowOverride = false;
            this.MTConnectMachineStatusControl.ShowSingleBlock = false;
            this.MTConnectMachineStatusControl.Size = new System.Drawing.Size(1190, 283);
            this.MTConnectMachineStatusControl.StatusOverrideType = null;
            this.MTConnectMachineStatusControl.StatusToOverride = null;
            this.MTConnectMachineStatusControl.TabIndex = 29;
            this.MTConnectMachineStatusControl.SettingsChanged += new System.EventHandler(this.MTConnectControl_SettingsChanged);
            // 
            // VersionDynamicPanel
            // 
            this.VersionDynamicPanel.Appearance = System.Windows.Forms.TabAppearance.FlatButtons;
            this.MachineStatusTableLayoutPanel.SetColumnSpan(this.VersionDynamicPanel, 5);
            this.VersionDynamicPanel.Controls.Add(this.Version1_1TabPage);
            this.VersionDynamicPanel.Controls.Add(this.Version1_2TabPage);
            this.VersionDynamicPanel.Controls.Add(this.Version1_4TabPage);
            this.VersionDynamicPanel.Controls.Add(this.Version1_3TabPage);
            this.VersionDynamicPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.VersionDynamicPanel.ItemSize = new System.Drawing.Size(0, 1);
            this.VersionDynamicPanel.Location = new System.Drawing.Point(0, 83);
            this.VersionDynamicPanel.Margin = new System.Windows.Forms.Padding(0);
            this.VersionDynamicPanel.Name = "VersionDynamicPanel";
            this.VersionDynamicPanel.Padding = new System.Drawing.Point(0, 0);
            this.VersionDynamicPanel.SelectedIndex = 0;
            this.VersionDynamicPanel.Size = new System.Drawing.Size(1190, 529);
            this.VersionDynamicPanel.SizeMode = System.Windows.Forms.TabSizeMode.Fixed;
            this.VersionDynamicPanel.TabIndex = 30;
            // 
            // Version1_1TabPage
            // 
            this.Version1_1TabPage.Controls.Add(this.Version1_1TableLayoutPanel);
            this.Version1_1TabPage.Location = new System.Drawing.Point(4, 5);
            this.Version1_1TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Version1_1TabPage.Name = "Version1_1TabPage";
            this.Version1_1TabPage.Size = new System.Drawing.Size(1182, 520);
            this.Version1_1TabPage.TabIndex = 0;
            this.Version1_1TabPage.UseVisualStyleBackColor = true;
            // 
            // Version1_1TableLayoutPanel
            // 
            this.Version1_1TableLayoutPanel.ColumnCount = 5;
            this.Version1_1TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250F));
            this.Version1_1TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.Version1_1TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.Version1_1TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.Version1_1TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.Version1_1TableLayoutPanel.Controls.Add(this.SemiAutoStopped1_1TextBox, 4, 4);
            this.Version1_1TableLayoutPanel.Controls.Add(this.MDIStopped1_1TextBox, 3, 4);
            this.Version1_1TableLayoutPanel.Controls.Add(this.ManualStopped1_1TextBox, 2, 4);
            this.Version1_1TableLayoutPanel.Controls.Add(this.AutoStopped1_1TextBox, 1, 4);
            this.Version1_1TableLayoutPanel.Controls.Add(this.StoppedLabel, 0, 4);
            this.Version1_1TableLayoutPanel.Controls.Add(this.SemiAutoInterrupted1_1TextBox, 4, 3);
            this.Version1_1TableLayoutPanel.Controls.Add(this.MDIInterrupted1_1TextBox, 3, 3);
            this.Version1_1TableLayoutPanel.Controls.Add(this.ManualInterrupted1_1TextBox, 2, 3);
            this.Version1_1TableLayoutPanel.Controls.Add(this.AutoInterrupted1_1TextBox, 1, 3);
            this.Version1_1TableLayoutPanel.Controls.Add(this.Interrupted1_1Label, 0, 3);
            this.Version1_1TableLayoutPanel.Controls.Add(this.SemiAutoActive1_1TextBox, 4, 2);
            this.Version1_1TableLayoutPanel.Controls.Add(this.MDIActive1_1TextBox, 3, 2);
            this.Version1_1TableLayoutPanel.Controls.Add(this.ManualActive1_1TextBox, 2, 2);
            this.Version1_1TableLayoutPanel.Controls.Add(this.AutoActive1_1TextBox, 1, 2);
            this.Version1_1TableLayoutPanel.Controls.Add(this.Active1_1Label, 0, 2);
            this.Version1_1TableLayoutPanel.Controls.Add(this.SemiAutoReady1_1TextBox, 4, 1);
            this.Version1_1TableLayoutPanel.Controls.Add(this.MDIReady1_1TextBox, 3, 1);
            this.Version1_1TableLayoutPanel.Controls.Add(this.ManualReady1_1TextBox, 2, 1);
            this.Version1_1TableLayoutPanel.Controls.Add(this.AutoReady1_1TextBox, 1, 1);
            this.Version1_1TableLayoutPanel.Controls.Add(this.Ready1_1Label, 0, 1);
            this.Version1_1TableLayoutPanel.Controls.Add(this.SemiAuto1_1Label, 4, 0);
            this.Version1_1TableLayoutPanel.Controls.Add(this.MDI1_1Label, 3, 0);
            this.Version1_1TableLayoutPanel.Controls.Add(this.Manual1_1Label, 2, 0);
            this.Version1_1TableLayoutPanel.Controls.Add(this.Auto1_1Label, 1, 0);
            this.Version1_1TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Version1_1TableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.Version1_1TableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.Version1_1TableLayoutPanel.Name = "Version1_1TableLayoutPanel";
            this.Version1_1TableLayoutPanel.RowCount = 6;
            this.Version1_1TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50F));
            this.Version1_1TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.Version1_1TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.Version1_1TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.Version1_1TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.Version1_1TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.Version1_1TableLayoutPanel.Size = new System.Drawing.Size(1182, 520);
            this.Version1_1TableLayoutPanel.TabIndex = 0;
            // 
            // SemiAutoStopped1_1TextBox
            // 
            this.SemiAutoStopped1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.SemiAutoStopped1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SemiAutoStopped1_1TextBox.Location = new System.Drawing.Point(955, 206);
            this.SemiAutoStopped1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.SemiAutoStopped1_1TextBox.Multiline = false;
            this.SemiAutoStopped1_1TextBox.Name = "SemiAutoStopped1_1TextBox";
            this.SemiAutoStopped1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.SemiAutoStopped1_1TextBox.TabIndex = 29;
            this.SemiAutoStopped1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.SemiAutoStopped1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // MDIStopped1_1TextBox
            // 
            this.MDIStopped1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.MDIStopped1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MDIStopped1_1TextBox.Location = new System.Drawing.Point(722, 206);
            this.MDIStopped1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.MDIStopped1_1TextBox.Multiline = false;
            this.MDIStopped1_1TextBox.Name = "MDIStopped1_1TextBox";
            this.MDIStopped1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.MDIStopped1_1TextBox.TabIndex = 28;
            this.MDIStopped1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.MDIStopped1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // ManualStopped1_1TextBox
            // 
            this.ManualStopped1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ManualStopped1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ManualStopped1_1TextBox.Location = new System.Drawing.Point(489, 206);
            this.ManualStopped1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.ManualStopped1_1TextBox.Multiline = false;
            this.ManualStopped1_1TextBox.Name = "ManualStopped1_1TextBox";
            this.ManualStopped1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.ManualStopped1_1TextBox.TabIndex = 27;
            this.ManualStopped1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.ManualStopped1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // AutoStopped1_1TextBox
            // 
            this.AutoStopped1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.AutoStopped1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AutoStopped1_1TextBox.Location = new System.Drawing.Point(256, 206);
            this.AutoStopped1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.AutoStopped1_1TextBox.Multiline = false;
            this.AutoStopped1_1TextBox.Name = "AutoStopped1_1TextBox";
            this.AutoStopped1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.AutoStopped1_1TextBox.TabIndex = 26;
            this.AutoStopped1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.AutoStopped1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // StoppedLabel
            // 
            this.StoppedLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.StoppedLabel.Location = new System.Drawing.Point(6, 200);
            this.StoppedLabel.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.StoppedLabel.Name = "StoppedLabel";
            this.StoppedLabel.Size = new System.Drawing.Size(238, 50);
            this.StoppedLabel.TabIndex = 25;
            this.StoppedLabel.Text = "Stopped";
            this.StoppedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // SemiAutoInterrupted1_1TextBox
            // 
            this.SemiAutoInterrupted1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.SemiAutoInterrupted1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SemiAutoInterrupted1_1TextBox.Location = new System.Drawing.Point(955, 156);
            this.SemiAutoInterrupted1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.SemiAutoInterrupted1_1TextBox.Multiline = false;
            this.SemiAutoInterrupted1_1TextBox.Name = "SemiAutoInterrupted1_1TextBox";
            this.SemiAutoInterrupted1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.SemiAutoInterrupted1_1TextBox.TabIndex = 19;
            this.SemiAutoInterrupted1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.SemiAutoInterrupted1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // MDIInterrupted1_1TextBox
            // 
            this.MDIInterrupted1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.MDIInterrupted1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MDIInterrupted1_1TextBox.Location = new System.Drawing.Point(722, 156);
            this.MDIInterrupted1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.MDIInterrupted1_1TextBox.Multiline = false;
            this.MDIInterrupted1_1TextBox.Name = "MDIInterrupted1_1TextBox";
            this.MDIInterrupted1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.MDIInterrupted1_1TextBox.TabIndex = 18;
            this.MDIInterrupted1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.MDIInterrupted1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // ManualInterrupted1_1TextBox
            // 
            this.ManualInterrupted1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ManualInterrupted1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ManualInterrupted1_1TextBox.Location = new System.Drawing.Point(489, 156);
            this.ManualInterrupted1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.ManualInterrupted1_1TextBox.Multiline = false;
            this.ManualInterrupted1_1TextBox.Name = "ManualInterrupted1_1TextBox";
            this.ManualInterrupted1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.ManualInterrupted1_1TextBox.TabIndex = 17;
            this.ManualInterrupted1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.ManualInterrupted1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // AutoInterrupted1_1TextBox
            // 
            this.AutoInterrupted1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.AutoInterrupted1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AutoInterrupted1_1TextBox.Location = new System.Drawing.Point(256, 156);
            this.AutoInterrupted1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.AutoInterrupted1_1TextBox.Multiline = false;
            this.AutoInterrupted1_1TextBox.Name = "AutoInterrupted1_1TextBox";
            this.AutoInterrupted1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.AutoInterrupted1_1TextBox.TabIndex = 16;
            this.AutoInterrupted1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.AutoInterrupted1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // Interrupted1_1Label
            // 
            this.Interrupted1_1Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Interrupted1_1Label.Location = new System.Drawing.Point(6, 150);
            this.Interrupted1_1Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.Interrupted1_1Label.Name = "Interrupted1_1Label";
            this.Interrupted1_1Label.Size = new System.Drawing.Size(238, 50);
            this.Interrupted1_1Label.TabIndex = 15;
            this.Interrupted1_1Label.Text = "Interrupted";
            this.Interrupted1_1Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // SemiAutoActive1_1TextBox
            // 
            this.SemiAutoActive1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.SemiAutoActive1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SemiAutoActive1_1TextBox.Location = new System.Drawing.Point(955, 106);
            this.SemiAutoActive1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.SemiAutoActive1_1TextBox.Multiline = false;
            this.SemiAutoActive1_1TextBox.Name = "SemiAutoActive1_1TextBox";
            this.SemiAutoActive1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.SemiAutoActive1_1TextBox.TabIndex = 14;
            this.SemiAutoActive1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.SemiAutoActive1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // MDIActive1_1TextBox
            // 
            this.MDIActive1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.MDIActive1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MDIActive1_1TextBox.Location = new System.Drawing.Point(722, 106);
            this.MDIActive1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.MDIActive1_1TextBox.Multiline = false;
            this.MDIActive1_1TextBox.Name = "MDIActive1_1TextBox";
            this.MDIActive1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.MDIActive1_1TextBox.TabIndex = 13;
            this.MDIActive1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.MDIActive1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // ManualActive1_1TextBox
            // 
            this.ManualActive1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ManualActive1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ManualActive1_1TextBox.Location = new System.Drawing.Point(489, 106);
            this.ManualActive1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.ManualActive1_1TextBox.Multiline = false;
            this.ManualActive1_1TextBox.Name = "ManualActive1_1TextBox";
            this.ManualActive1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.ManualActive1_1TextBox.TabIndex = 12;
            this.ManualActive1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.ManualActive1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // AutoActive1_1TextBox
            // 
            this.AutoActive1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.AutoActive1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AutoActive1_1TextBox.Location = new System.Drawing.Point(256, 106);
            this.AutoActive1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.AutoActive1_1TextBox.Multiline = false;
            this.AutoActive1_1TextBox.Name = "AutoActive1_1TextBox";
            this.AutoActive1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.AutoActive1_1TextBox.TabIndex = 11;
            this.AutoActive1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.AutoActive1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // Active1_1Label
            // 
            this.Active1_1Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Active1_1Label.Location = new System.Drawing.Point(6, 100);
            this.Active1_1Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.Active1_1Label.Name = "Active1_1Label";
            this.Active1_1Label.Size = new System.Drawing.Size(238, 50);
            this.Active1_1Label.TabIndex = 10;
            this.Active1_1Label.Text = "Active";
            this.Active1_1Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // SemiAutoReady1_1TextBox
            // 
            this.SemiAutoReady1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.SemiAutoReady1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SemiAutoReady1_1TextBox.Location = new System.Drawing.Point(955, 56);
            this.SemiAutoReady1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.SemiAutoReady1_1TextBox.Multiline = false;
            this.SemiAutoReady1_1TextBox.Name = "SemiAutoReady1_1TextBox";
            this.SemiAutoReady1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.SemiAutoReady1_1TextBox.TabIndex = 9;
            this.SemiAutoReady1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.SemiAutoReady1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // MDIReady1_1TextBox
            // 
            this.MDIReady1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.MDIReady1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MDIReady1_1TextBox.Location = new System.Drawing.Point(722, 56);
            this.MDIReady1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.MDIReady1_1TextBox.Multiline = false;
            this.MDIReady1_1TextBox.Name = "MDIReady1_1TextBox";
            this.MDIReady1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.MDIReady1_1TextBox.TabIndex = 8;
            this.MDIReady1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.MDIReady1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // ManualReady1_1TextBox
            // 
            this.ManualReady1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ManualReady1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ManualReady1_1TextBox.Location = new System.Drawing.Point(489, 56);
            this.ManualReady1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.ManualReady1_1TextBox.Multiline = false;
            this.ManualReady1_1TextBox.Name = "ManualReady1_1TextBox";
            this.ManualReady1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.ManualReady1_1TextBox.TabIndex = 7;
            this.ManualReady1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.ManualReady1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // AutoReady1_1TextBox
            // 
            this.AutoReady1_1TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.AutoReady1_1TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AutoReady1_1TextBox.Location = new System.Drawing.Point(256, 56);
            this.AutoReady1_1TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.AutoReady1_1TextBox.Multiline = false;
            this.AutoReady1_1TextBox.Name = "AutoReady1_1TextBox";
            this.AutoReady1_1TextBox.Size = new System.Drawing.Size(221, 38);
            this.AutoReady1_1TextBox.TabIndex = 6;
            this.AutoReady1_1TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.AutoReady1_1TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // Ready1_1Label
            // 
            this.Ready1_1Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Ready1_1Label.Location = new System.Drawing.Point(6, 50);
            this.Ready1_1Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.Ready1_1Label.Name = "Ready1_1Label";
            this.Ready1_1Label.Size = new System.Drawing.Size(238, 50);
            this.Ready1_1Label.TabIndex = 5;
            this.Ready1_1Label.Text = "Ready";
            this.Ready1_1Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // SemiAuto1_1Label
            // 
            this.SemiAuto1_1Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SemiAuto1_1Label.Location = new System.Drawing.Point(955, 0);
            this.SemiAuto1_1Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.SemiAuto1_1Label.Name = "SemiAuto1_1Label";
            this.SemiAuto1_1Label.Size = new System.Drawing.Size(221, 50);
            this.SemiAuto1_1Label.TabIndex = 4;
            this.SemiAuto1_1Label.Text = "Semi-Auto";
            this.SemiAuto1_1Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // MDI1_1Label
            // 
            this.MDI1_1Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MDI1_1Label.Location = new System.Drawing.Point(722, 0);
            this.MDI1_1Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.MDI1_1Label.Name = "MDI1_1Label";
            this.MDI1_1Label.Size = new System.Drawing.Size(221, 50);
            this.MDI1_1Label.TabIndex = 3;
            this.MDI1_1Label.Text = "MDI";
            this.MDI1_1Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Manual1_1Label
            // 
            this.Manual1_1Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Manual1_1Label.Location = new System.Drawing.Point(489, 0);
            this.Manual1_1Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.Manual1_1Label.Name = "Manual1_1Label";
            this.Manual1_1Label.Size = new System.Drawing.Size(221, 50);
            this.Manual1_1Label.TabIndex = 2;
            this.Manual1_1Label.Text = "Manual";
            this.Manual1_1Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Auto1_1Label
            // 
            this.Auto1_1Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Auto1_1Label.Location = new System.Drawing.Point(256, 0);
            this.Auto1_1Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.Auto1_1Label.Name = "Auto1_1Label";
            this.Auto1_1Label.Size = new System.Drawing.Size(221, 50);
            this.Auto1_1Label.TabIndex = 1;
            this.Auto1_1Label.Text = "Auto";
            this.Auto1_1Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Version1_2TabPage
            // 
            this.Version1_2TabPage.Controls.Add(this.Version1_2TableLayoutPanel);
            this.Version1_2TabPage.Location = new System.Drawing.Point(4, 5);
            this.Version1_2TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Version1_2TabPage.Name = "Version1_2TabPage";
            this.Version1_2TabPage.Size = new System.Drawing.Size(178, 520);
            this.Version1_2TabPage.TabIndex = 1;
            this.Version1_2TabPage.UseVisualStyleBackColor = true;
            // 
            // Version1_2TableLayoutPanel
            // 
            this.Version1_2TableLayoutPanel.ColumnCount = 6;
            this.Version1_2TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250F));
            this.Version1_2TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20F));
            this.Version1_2TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20F));
            this.Version1_2TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20F));
            this.Version1_2TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20F));
            this.Version1_2TableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20F));
            this.Version1_2TableLayoutPanel.Controls.Add(this.Auto1_2Label, 1, 0);
            this.Version1_2TableLayoutPanel.Controls.Add(this.Manual1_2Label, 2, 0);
            this.Version1_2TableLayoutPanel.Controls.Add(this.MDI1_2Label, 3, 0);
            this.Version1_2TableLayoutPanel.Controls.Add(this.SemiAuto1_2Label, 4, 0);
            this.Version1_2TableLayoutPanel.Controls.Add(this.FeedHold1_2Label, 5, 0);
            this.Version1_2TableLayoutPanel.Controls.Add(this.Ready1_2Label, 0, 1);
            this.Version1_2TableLayoutPanel.Controls.Add(this.Active1_2Label, 0, 2);
            this.Version1_2TableLayoutPanel.Controls.Add(this.Interrupted1_2Label, 0, 3);
            this.Version1_2TableLayoutPanel.Controls.Add(this.Stopped1_2Label, 0, 4);
            this.Version1_2TableLayoutPanel.Controls.Add(this.AutoReady1_2TextBox, 1, 1);
            this.Version1_2TableLayoutPanel.Controls.Add(this.ManualReady1_2TextBox, 2, 1);
            this.Version1_2TableLayoutPanel.Controls.Add(this.MDIReady1_2TextBox, 3, 1);
            this.Version1_2TableLayoutPanel.Controls.Add(this.SemiAutoReady1_2TextBox, 4, 1);
            this.Version1_2TableLayoutPanel.Controls.Add(this.FeedHoldReady1_2TextBox, 5, 1);
            this.Version1_2TableLayoutPanel.Controls.Add(this.AutoActive1_2TextBox, 1, 2);
            this.Version1_2TableLayoutPanel.Controls.Add(this.ManualActive1_2TextBox, 2, 2);
            this.Version1_2TableLayoutPanel.Controls.Add(this.MDIActive1_2TextBox, 3, 2);
            this.Version1_2TableLayoutPanel.Controls.Add(this.SemiAutoActive1_2TextBox, 4, 2);
            this.Version1_2TableLayoutPanel.Controls.Add(this.FeedHoldActive1_2TextBox, 5, 2);
            this.Version1_2TableLayoutPanel.Controls.Add(this.AutoInterrupted1_2TextBox, 1, 3);
            this.Version1_2TableLayoutPanel.Controls.Add(this.ManualInterrupted1_2TextBox, 2, 3);
            this.Version1_2TableLayoutPanel.Controls.Add(this.MDIInterrupted1_2TextBox, 3, 3);
            this.Version1_2TableLayoutPanel.Controls.Add(this.SemiAutoInterrupted1_2TextBox, 4, 3);
            this.Version1_2TableLayoutPanel.Controls.Add(this.FeedHoldInterrupted1_2TextBox, 5, 3);
            this.Version1_2TableLayoutPanel.Controls.Add(this.AutoStopped1_2TextBox, 1, 4);
            this.Version1_2TableLayoutPanel.Controls.Add(this.ManualStopped1_2TextBox, 2, 4);
            this.Version1_2TableLayoutPanel.Controls.Add(this.MDIStopped1_2TextBox, 3, 4);
            this.Version1_2TableLayoutPanel.Controls.Add(this.SemiAutoStopped1_2TextBox, 4, 4);
            this.Version1_2TableLayoutPanel.Controls.Add(this.FeedHoldStopped1_2TextBox, 5, 4);
            this.Version1_2TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Version1_2TableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.Version1_2TableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.Version1_2TableLayoutPanel.Name = "Version1_2TableLayoutPanel";
            this.Version1_2TableLayoutPanel.RowCount = 6;
            this.Version1_2TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50F));
            this.Version1_2TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.Version1_2TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.Version1_2TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.Version1_2TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.Version1_2TableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.Version1_2TableLayoutPanel.Size = new System.Drawing.Size(178, 520);
            this.Version1_2TableLayoutPanel.TabIndex = 0;
            // 
            // Auto1_2Label
            // 
            this.Auto1_2Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Auto1_2Label.Location = new System.Drawing.Point(256, 0);
            this.Auto1_2Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.Auto1_2Label.Name = "Auto1_2Label";
            this.Auto1_2Label.Size = new System.Drawing.Size(1, 50);
            this.Auto1_2Label.TabIndex = 0;
            this.Auto1_2Label.Text = "Auto";
            this.Auto1_2Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Manual1_2Label
            // 
            this.Manual1_2Label.AutoSize = true;
            this.Manual1_2Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Manual1_2Label.Location = new System.Drawing.Point(242, 0);
            this.Manual1_2Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.Manual1_2Label.Name = "Manual1_2Label";
            this.Manual1_2Label.Size = new System.Drawing.Size(1, 50);
            this.Manual1_2Label.TabIndex = 1;
            this.Manual1_2Label.Text = "Manual";
            this.Manual1_2Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // MDI1_2Label
            // 
            this.MDI1_2Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MDI1_2Label.Location = new System.Drawing.Point(228, 0);
            this.MDI1_2Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.MDI1_2Label.Name = "MDI1_2Label";
            this.MDI1_2Label.Size = new System.Drawing.Size(1, 50);
            this.MDI1_2Label.TabIndex = 2;
            this.MDI1_2Label.Text = "MDI";
            this.MDI1_2Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // SemiAuto1_2Label
            // 
            this.SemiAuto1_2Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SemiAuto1_2Label.Location = new System.Drawing.Point(214, 0);
            this.SemiAuto1_2Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.SemiAuto1_2Label.Name = "SemiAuto1_2Label";
            this.SemiAuto1_2Label.Size = new System.Drawing.Size(1, 50);
            this.SemiAuto1_2Label.TabIndex = 3;
            this.SemiAuto1_2Label.Text = "Semi-Auto";
            this.SemiAuto1_2Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // FeedHold1_2Label
            // 
            this.FeedHold1_2Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FeedHold1_2Label.Location = new System.Drawing.Point(200, 0);
            this.FeedHold1_2Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.FeedHold1_2Label.Name = "FeedHold1_2Label";
            this.FeedHold1_2Label.Size = new System.Drawing.Size(1, 50);
            this.FeedHold1_2Label.TabIndex = 4;
            this.FeedHold1_2Label.Text = "Feed Hold";
            this.FeedHold1_2Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Ready1_2Label
            // 
            this.Ready1_2Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Ready1_2Label.Location = new System.Drawing.Point(6, 50);
            this.Ready1_2Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.Ready1_2Label.Name = "Ready1_2Label";
            this.Ready1_2Label.Size = new System.Drawing.Size(238, 50);
            this.Ready1_2Label.TabIndex = 5;
            this.Ready1_2Label.Text = "Ready";
            this.Ready1_2Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // Active1_2Label
            // 
            this.Active1_2Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Active1_2Label.Location = new System.Drawing.Point(6, 100);
            this.Active1_2Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.Active1_2Label.Name = "Active1_2Label";
            this.Active1_2Label.Size = new System.Drawing.Size(238, 50);
            this.Active1_2Label.TabIndex = 6;
            this.Active1_2Label.Text = "Active";
            this.Active1_2Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // Interrupted1_2Label
            // 
            this.Interrupted1_2Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Interrupted1_2Label.Location = new System.Drawing.Point(6, 150);
            this.Interrupted1_2Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.Interrupted1_2Label.Name = "Interrupted1_2Label";
            this.Interrupted1_2Label.Size = new System.Drawing.Size(238, 50);
            this.Interrupted1_2Label.TabIndex = 7;
            this.Interrupted1_2Label.Text = "Interrupted";
            this.Interrupted1_2Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // Stopped1_2Label
            // 
            this.Stopped1_2Label.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Stopped1_2Label.Location = new System.Drawing.Point(6, 200);
            this.Stopped1_2Label.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.Stopped1_2Label.Name = "Stopped1_2Label";
            this.Stopped1_2Label.Size = new System.Drawing.Size(238, 50);
            this.Stopped1_2Label.TabIndex = 8;
            this.Stopped1_2Label.Text = "Stopped";
            this.Stopped1_2Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // AutoReady1_2TextBox
            // 
            this.AutoReady1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.AutoReady1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AutoReady1_2TextBox.Location = new System.Drawing.Point(256, 56);
            this.AutoReady1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.AutoReady1_2TextBox.Multiline = false;
            this.AutoReady1_2TextBox.Name = "AutoReady1_2TextBox";
            this.AutoReady1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.AutoReady1_2TextBox.TabIndex = 9;
            this.AutoReady1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.AutoReady1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // ManualReady1_2TextBox
            // 
            this.ManualReady1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ManualReady1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ManualReady1_2TextBox.Location = new System.Drawing.Point(242, 56);
            this.ManualReady1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.ManualReady1_2TextBox.Multiline = false;
            this.ManualReady1_2TextBox.Name = "ManualReady1_2TextBox";
            this.ManualReady1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.ManualReady1_2TextBox.TabIndex = 10;
            this.ManualReady1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.ManualReady1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // MDIReady1_2TextBox
            // 
            this.MDIReady1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.MDIReady1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MDIReady1_2TextBox.Location = new System.Drawing.Point(228, 56);
            this.MDIReady1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.MDIReady1_2TextBox.Multiline = false;
            this.MDIReady1_2TextBox.Name = "MDIReady1_2TextBox";
            this.MDIReady1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.MDIReady1_2TextBox.TabIndex = 11;
            this.MDIReady1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.MDIReady1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // SemiAutoReady1_2TextBox
            // 
            this.SemiAutoReady1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.SemiAutoReady1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SemiAutoReady1_2TextBox.Location = new System.Drawing.Point(214, 56);
            this.SemiAutoReady1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.SemiAutoReady1_2TextBox.Multiline = false;
            this.SemiAutoReady1_2TextBox.Name = "SemiAutoReady1_2TextBox";
            this.SemiAutoReady1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.SemiAutoReady1_2TextBox.TabIndex = 12;
            this.SemiAutoReady1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.SemiAutoReady1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // FeedHoldReady1_2TextBox
            // 
            this.FeedHoldReady1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.FeedHoldReady1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FeedHoldReady1_2TextBox.Location = new System.Drawing.Point(200, 56);
            this.FeedHoldReady1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.FeedHoldReady1_2TextBox.Multiline = false;
            this.FeedHoldReady1_2TextBox.Name = "FeedHoldReady1_2TextBox";
            this.FeedHoldReady1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.FeedHoldReady1_2TextBox.TabIndex = 13;
            this.FeedHoldReady1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.FeedHoldReady1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // AutoActive1_2TextBox
            // 
            this.AutoActive1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.AutoActive1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AutoActive1_2TextBox.Location = new System.Drawing.Point(256, 106);
            this.AutoActive1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.AutoActive1_2TextBox.Multiline = false;
            this.AutoActive1_2TextBox.Name = "AutoActive1_2TextBox";
            this.AutoActive1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.AutoActive1_2TextBox.TabIndex = 14;
            this.AutoActive1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.AutoActive1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // ManualActive1_2TextBox
            // 
            this.ManualActive1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ManualActive1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ManualActive1_2TextBox.Location = new System.Drawing.Point(242, 106);
            this.ManualActive1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.ManualActive1_2TextBox.Multiline = false;
            this.ManualActive1_2TextBox.Name = "ManualActive1_2TextBox";
            this.ManualActive1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.ManualActive1_2TextBox.TabIndex = 15;
            this.ManualActive1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.ManualActive1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // MDIActive1_2TextBox
            // 
            this.MDIActive1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.MDIActive1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MDIActive1_2TextBox.Location = new System.Drawing.Point(228, 106);
            this.MDIActive1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.MDIActive1_2TextBox.Multiline = false;
            this.MDIActive1_2TextBox.Name = "MDIActive1_2TextBox";
            this.MDIActive1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.MDIActive1_2TextBox.TabIndex = 16;
            this.MDIActive1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.MDIActive1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // SemiAutoActive1_2TextBox
            // 
            this.SemiAutoActive1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.SemiAutoActive1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SemiAutoActive1_2TextBox.Location = new System.Drawing.Point(214, 106);
            this.SemiAutoActive1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.SemiAutoActive1_2TextBox.Multiline = false;
            this.SemiAutoActive1_2TextBox.Name = "SemiAutoActive1_2TextBox";
            this.SemiAutoActive1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.SemiAutoActive1_2TextBox.TabIndex = 17;
            this.SemiAutoActive1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.SemiAutoActive1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // FeedHoldActive1_2TextBox
            // 
            this.FeedHoldActive1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.FeedHoldActive1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FeedHoldActive1_2TextBox.Location = new System.Drawing.Point(200, 106);
            this.FeedHoldActive1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.FeedHoldActive1_2TextBox.Multiline = false;
            this.FeedHoldActive1_2TextBox.Name = "FeedHoldActive1_2TextBox";
            this.FeedHoldActive1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.FeedHoldActive1_2TextBox.TabIndex = 18;
            this.FeedHoldActive1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.FeedHoldActive1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // AutoInterrupted1_2TextBox
            // 
            this.AutoInterrupted1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.AutoInterrupted1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AutoInterrupted1_2TextBox.Location = new System.Drawing.Point(256, 156);
            this.AutoInterrupted1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.AutoInterrupted1_2TextBox.Multiline = false;
            this.AutoInterrupted1_2TextBox.Name = "AutoInterrupted1_2TextBox";
            this.AutoInterrupted1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.AutoInterrupted1_2TextBox.TabIndex = 19;
            this.AutoInterrupted1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.AutoInterrupted1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // ManualInterrupted1_2TextBox
            // 
            this.ManualInterrupted1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ManualInterrupted1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ManualInterrupted1_2TextBox.Location = new System.Drawing.Point(242, 156);
            this.ManualInterrupted1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.ManualInterrupted1_2TextBox.Multiline = false;
            this.ManualInterrupted1_2TextBox.Name = "ManualInterrupted1_2TextBox";
            this.ManualInterrupted1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.ManualInterrupted1_2TextBox.TabIndex = 20;
            this.ManualInterrupted1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.ManualInterrupted1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // MDIInterrupted1_2TextBox
            // 
            this.MDIInterrupted1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.MDIInterrupted1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MDIInterrupted1_2TextBox.Location = new System.Drawing.Point(228, 156);
            this.MDIInterrupted1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.MDIInterrupted1_2TextBox.Multiline = false;
            this.MDIInterrupted1_2TextBox.Name = "MDIInterrupted1_2TextBox";
            this.MDIInterrupted1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.MDIInterrupted1_2TextBox.TabIndex = 21;
            this.MDIInterrupted1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.MDIInterrupted1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // SemiAutoInterrupted1_2TextBox
            // 
            this.SemiAutoInterrupted1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.SemiAutoInterrupted1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SemiAutoInterrupted1_2TextBox.Location = new System.Drawing.Point(214, 156);
            this.SemiAutoInterrupted1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.SemiAutoInterrupted1_2TextBox.Multiline = false;
            this.SemiAutoInterrupted1_2TextBox.Name = "SemiAutoInterrupted1_2TextBox";
            this.SemiAutoInterrupted1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.SemiAutoInterrupted1_2TextBox.TabIndex = 22;
            this.SemiAutoInterrupted1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.SemiAutoInterrupted1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // FeedHoldInterrupted1_2TextBox
            // 
            this.FeedHoldInterrupted1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.FeedHoldInterrupted1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FeedHoldInterrupted1_2TextBox.Location = new System.Drawing.Point(200, 156);
            this.FeedHoldInterrupted1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.FeedHoldInterrupted1_2TextBox.Multiline = false;
            this.FeedHoldInterrupted1_2TextBox.Name = "FeedHoldInterrupted1_2TextBox";
            this.FeedHoldInterrupted1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.FeedHoldInterrupted1_2TextBox.TabIndex = 23;
            this.FeedHoldInterrupted1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.FeedHoldInterrupted1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // AutoStopped1_2TextBox
            // 
            this.AutoStopped1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.AutoStopped1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AutoStopped1_2TextBox.Location = new System.Drawing.Point(256, 206);
            this.AutoStopped1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.AutoStopped1_2TextBox.Multiline = false;
            this.AutoStopped1_2TextBox.Name = "AutoStopped1_2TextBox";
            this.AutoStopped1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.AutoStopped1_2TextBox.TabIndex = 24;
            this.AutoStopped1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.AutoStopped1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // ManualStopped1_2TextBox
            // 
            this.ManualStopped1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ManualStopped1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ManualStopped1_2TextBox.Location = new System.Drawing.Point(242, 206);
            this.ManualStopped1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.ManualStopped1_2TextBox.Multiline = false;
            this.ManualStopped1_2TextBox.Name = "ManualStopped1_2TextBox";
            this.ManualStopped1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.ManualStopped1_2TextBox.TabIndex = 25;
            this.ManualStopped1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.ManualStopped1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // MDIStopped1_2TextBox
            // 
            this.MDIStopped1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.MDIStopped1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MDIStopped1_2TextBox.Location = new System.Drawing.Point(228, 206);
            this.MDIStopped1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.MDIStopped1_2TextBox.Multiline = false;
            this.MDIStopped1_2TextBox.Name = "MDIStopped1_2TextBox";
            this.MDIStopped1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.MDIStopped1_2TextBox.TabIndex = 26;
            this.MDIStopped1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.MDIStopped1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // SemiAutoStopped1_2TextBox
            // 
            this.SemiAutoStopped1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.SemiAutoStopped1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SemiAutoStopped1_2TextBox.Location = new System.Drawing.Point(214, 206);
            this.SemiAutoStopped1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.SemiAutoStopped1_2TextBox.Multiline = false;
            this.SemiAutoStopped1_2TextBox.Name = "SemiAutoStopped1_2TextBox";
            this.SemiAutoStopped1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.SemiAutoStopped1_2TextBox.TabIndex = 27;
            this.SemiAutoStopped1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.SemiAutoStopped1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // FeedHoldStopped1_2TextBox
            // 
            this.FeedHoldStopped1_2TextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.FeedHoldStopped1_2TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FeedHoldStopped1_2TextBox.Location = new System.Drawing.Point(200, 206);
            this.FeedHoldStopped1_2TextBox.Margin = new System.Windows.Forms.Padding(6);
            this.FeedHoldStopped1_2TextBox.Multiline = false;
            this.FeedHoldStopped1_2TextBox.Name = "FeedHoldStopped1_2TextBox";
            this.FeedHoldStopped1_2TextBox.Size = new System.Drawing.Size(1, 38);
            this.FeedHoldStopped1_2TextBox.TabIndex = 28;
            this.FeedHoldStopped1_2TextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
            this.FeedHoldStopped1_2TextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyModification_KeyPress);
            // 
            // Version1_4TabPage
            // 
            this.Version1_4TabPage.Controls.Add(this.MTConnect1_4GridControl);
            this.Version1_4TabPage.Location = new System.Drawing.Point(4, 5);
            this.Version1_4TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Version1_4TabPage.Name = "Version1_4TabPage";
            this.Version1_4TabPage.Size = new System.Drawing.Size(178, 520);
            this.Version1_4TabPage.TabIndex = 2;
            this.Version1_4TabPage.UseVisualStyleBackColor = true;
            // 
            // MTConnect1_4GridControl
            // 
            this.MTConnect1_4GridControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnect1_4GridControl.Location = new System.Drawing.Point(0, 0);
            this.MTConnect1_4GridControl.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_4GridControl.Name = "MTConnect1_4GridControl";
            this.MTConnect1_4GridControl.Size = new System.Drawing.Size(178, 520);
            this.MTConnect1_4GridControl.TabIndex = 0;
            this.MTConnect1_4GridControl.SettingsChanged += new System.EventHandler(this.AnyGridControl_SettingsChanged);
            // 
            // Version1_3TabPage
            // 
            this.Version1_3TabPage.Controls.Add(this.MTConnect1_3GridControl);
            this.Version1_3TabPage.Location = new System.Drawing.Point(4, 5);
            this.Version1_3TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Version1_3TabPage.Name = "Version1_3TabPage";
            this.Version1_3TabPage.Size = new System.Drawing.Size(178, 520);
            this.Version1_3TabPage.TabIndex = 3;
            this.Version1_3TabPage.UseVisualStyleBackColor = true;
            // 
            // MTConnect1_3GridControl
            // 
            this.MTConnect1_3GridControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnect1_3GridControl.Location = new System.Drawing.Point(0, 0);
            this.MTConnect1_3GridControl.Margin = new System.Windows.Forms.Padding(12);
            this.MTConnect1_3GridControl.Name = "MTConnect1_3GridControl";
            this.MTConnect1_3GridControl.Size = new System.Drawing.Size(178, 520);
            this.MTConnect1_3GridControl.TabIndex = 0;
            this.MTConnect1_3GridControl.SettingsChanged += new System.EventHandler(this.AnyGridControl_SettingsChanged);
            // 
            // MTConnectVersionLabel
            // 
            this.MTConnectVersionLabel.AutoSize = true;
            this.MTConnectVersionLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnectVersionLabel.Location = new System.Drawing.Point(6, 38);
            this.MTConnectVersionLabel.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.MTConnectVersionLabel.Name = "MTConnectVersionLabel";
            this.MTConnectVersionLabel.Size = new System.Drawing.Size(238, 45);
            this.MTConnectVersionLabel.TabIndex = 31;
            this.MTConnectVersionLabel.Text = "MTConnect Version:";
            this.MTConnectVersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // VersionSelectComboBox
            // 
            this.VersionSelectComboBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.VersionSelectComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.VersionSelectComboBox.FormattingEnabled = true;
            this.VersionSelectComboBox.Items.AddRange(new object[] {
            "Version 1.1",
            "Version 1.2",
            "Version 1.3",
            "Version 1.4"});
            this.VersionSelectComboBox.Location = new System.Drawing.Point(256, 44);
            this.VersionSelectComboBox.Margin = new System.Windows.Forms.Padding(6);
            this.VersionSelectComboBox.Name = "VersionSelectComboBox";
            this.VersionSelectComboBox.Size = new System.Drawing.Size(223, 33);
            this.VersionSelectComboBox.TabIndex = 32;
            this.VersionSelectComboBox.SelectedIndexChanged += new System.EventHandler(this.VersionSelectComboBox_SelectedIndexChanged);
            // 
            // MTConnect1_3Spindle2StatusTabPage
            // 
            this.MTConnect1_3Spindle2StatusTabPage.Controls.Add(this.MTConnect1_3Spindle2GridControl);
            this.MTConnect1_3Spindle2StatusTabPage.Location = new System.Drawing.Point(8, 39);
            this.MTConnect1_3Spindle2StatusTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_3Spindle2StatusTabPage.Name = "MTConnect1_3Spindle2StatusTabPage";
            this.MTConnect1_3Spindle2StatusTabPage.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_3Spindle2StatusTabPage.TabIndex = 18;
            this.MTConnect1_3Spindle2StatusTabPage.Text = "Spindle 2";
            // 
            // MTConnect1_3Spindle2GridControl
            // 
            this.MTConnect1_3Spindle2GridControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnect1_3Spindle2GridControl.Location = new System.Drawing.Point(0, 0);
            this.MTConnect1_3Spindle2GridControl.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_3Spindle2GridControl.Name = "MTConnect1_3Spindle2GridControl";
            this.MTConnect1_3Spindle2GridControl.Padding = new System.Windows.Forms.Padding(0, 38, 0, 0);
            this.MTConnect1_3Spindle2GridControl.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_3Spindle2GridControl.TabIndex = 0;
            this.MTConnect1_3Spindle2GridControl.SettingsChanged += new System.EventHandler(this.AnyGridControl_SettingsChanged);
            // 
            // MTConnect1_3Spindle3StatusTabPage
            // 
            this.MTConnect1_3Spindle3StatusTabPage.Controls.Add(this.MTConnect1_3Spindle3GridControl);
            this.MTConnect1_3Spindle3StatusTabPage.Location = new System.Drawing.Point(8, 39);
            this.MTConnect1_3Spindle3StatusTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_3Spindle3StatusTabPage.Name = "MTConnect1_3Spindle3StatusTabPage";
            this.MTConnect1_3Spindle3StatusTabPage.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_3Spindle3StatusTabPage.TabIndex = 19;
            this.MTConnect1_3Spindle3StatusTabPage.Text = "Spindle 3";
            // 
            // MTConnect1_3Spindle3GridControl
            // 
            this.MTConnect1_3Spindle3GridControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnect1_3Spindle3GridControl.Location = new System.Drawing.Point(0, 0);
            this.MTConnect1_3Spindle3GridControl.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_3Spindle3GridControl.Name = "MTConnect1_3Spindle3GridControl";
            this.MTConnect1_3Spindle3GridControl.Padding = new System.Windows.Forms.Padding(0, 38, 0, 0);
            this.MTConnect1_3Spindle3GridControl.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_3Spindle3GridControl.TabIndex = 0;
            this.MTConnect1_3Spindle3GridControl.SettingsChanged += new System.EventHandler(this.AnyGridControl_SettingsChanged);
            // 
            // MTConnect1_3Spindle4StatusTabPage
            // 
            this.MTConnect1_3Spindle4StatusTabPage.Controls.Add(this.MTConnect1_3Spindle4GridControl);
            this.MTConnect1_3Spindle4StatusTabPage.Location = new System.Drawing.Point(8, 39);
            this.MTConnect1_3Spindle4StatusTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_3Spindle4StatusTabPage.Name = "MTConnect1_3Spindle4StatusTabPage";
            this.MTConnect1_3Spindle4StatusTabPage.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_3Spindle4StatusTabPage.TabIndex = 20;
            this.MTConnect1_3Spindle4StatusTabPage.Text = "Spindle 4";
            // 
            // MTConnect1_3Spindle4GridControl
            // 
            this.MTConnect1_3Spindle4GridControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnect1_3Spindle4GridControl.Location = new System.Drawing.Point(0, 0);
            this.MTConnect1_3Spindle4GridControl.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_3Spindle4GridControl.Name = "MTConnect1_3Spindle4GridControl";
            this.MTConnect1_3Spindle4GridControl.Padding = new System.Windows.Forms.Padding(0, 38, 0, 0);
            this.MTConnect1_3Spindle4GridControl.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_3Spindle4GridControl.TabIndex = 0;
            this.MTConnect1_3Spindle4GridControl.SettingsChanged += new System.EventHandler(this.AnyGridControl_SettingsChanged);
            // 
            // MTConnect1_3Spindle5StatusTabPage
            // 
            this.MTConnect1_3Spindle5StatusTabPage.Controls.Add(this.MTConnect1_3Spindle5GridControl);
            this.MTConnect1_3Spindle5StatusTabPage.Location = new System.Drawing.Point(8, 39);
            this.MTConnect1_3Spindle5StatusTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_3Spindle5StatusTabPage.Name = "MTConnect1_3Spindle5StatusTabPage";
            this.MTConnect1_3Spindle5StatusTabPage.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_3Spindle5StatusTabPage.TabIndex = 21;
            this.MTConnect1_3Spindle5StatusTabPage.Text = "Spindle 5";
            // 
            // MTConnect1_3Spindle5GridControl
            // 
            this.MTConnect1_3Spindle5GridControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnect1_3Spindle5GridControl.Location = new System.Drawing.Point(0, 0);
            this.MTConnect1_3Spindle5GridControl.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_3Spindle5GridControl.Name = "MTConnect1_3Spindle5GridControl";
            this.MTConnect1_3Spindle5GridControl.Padding = new System.Windows.Forms.Padding(0, 38, 0, 0);
            this.MTConnect1_3Spindle5GridControl.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_3Spindle5GridControl.TabIndex = 0;
            this.MTConnect1_3Spindle5GridControl.SettingsChanged += new System.EventHandler(this.AnyGridControl_SettingsChanged);
            // 
            // MTConnect1_4Spindle2StatusTabPage
            // 
            this.MTConnect1_4Spindle2StatusTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MTConnect1_4Spindle2StatusTabPage.Controls.Add(this.MTConnect1_4Spindle2GridControl);
            this.MTConnect1_4Spindle2StatusTabPage.Location = new System.Drawing.Point(8, 39);
            this.MTConnect1_4Spindle2StatusTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_4Spindle2StatusTabPage.Name = "MTConnect1_4Spindle2StatusTabPage";
            this.MTConnect1_4Spindle2StatusTabPage.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_4Spindle2StatusTabPage.TabIndex = 8;
            this.MTConnect1_4Spindle2StatusTabPage.Text = "Spindle 2";
            // 
            // MTConnect1_4Spindle2GridControl
            // 
            this.MTConnect1_4Spindle2GridControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnect1_4Spindle2GridControl.Location = new System.Drawing.Point(0, 0);
            this.MTConnect1_4Spindle2GridControl.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_4Spindle2GridControl.Name = "MTConnect1_4Spindle2GridControl";
            this.MTConnect1_4Spindle2GridControl.Padding = new System.Windows.Forms.Padding(0, 38, 0, 0);
            this.MTConnect1_4Spindle2GridControl.ShowSpindleName = true;
            this.MTConnect1_4Spindle2GridControl.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_4Spindle2GridControl.TabIndex = 0;
            this.MTConnect1_4Spindle2GridControl.SettingsChanged += new System.EventHandler(this.AnyGridControl_SettingsChanged);
            // 
            // MTConnect1_4Spindle3StatusTabPage
            // 
            this.MTConnect1_4Spindle3StatusTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MTConnect1_4Spindle3StatusTabPage.Controls.Add(this.MTConnect1_4Spindle3GridControl);
            this.MTConnect1_4Spindle3StatusTabPage.Location = new System.Drawing.Point(8, 39);
            this.MTConnect1_4Spindle3StatusTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_4Spindle3StatusTabPage.Name = "MTConnect1_4Spindle3StatusTabPage";
            this.MTConnect1_4Spindle3StatusTabPage.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_4Spindle3StatusTabPage.TabIndex = 9;
            this.MTConnect1_4Spindle3StatusTabPage.Text = "Spindle 3";
            // 
            // MTConnect1_4Spindle3GridControl
            // 
            this.MTConnect1_4Spindle3GridControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnect1_4Spindle3GridControl.Location = new System.Drawing.Point(0, 0);
            this.MTConnect1_4Spindle3GridControl.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_4Spindle3GridControl.Name = "MTConnect1_4Spindle3GridControl";
            this.MTConnect1_4Spindle3GridControl.Padding = new System.Windows.Forms.Padding(0, 38, 0, 0);
            this.MTConnect1_4Spindle3GridControl.ShowSpindleName = true;
            this.MTConnect1_4Spindle3GridControl.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_4Spindle3GridControl.TabIndex = 0;
            this.MTConnect1_4Spindle3GridControl.SettingsChanged += new System.EventHandler(this.AnyGridControl_SettingsChanged);
            // 
            // MTConnect1_4Spindle4StatusTabPage
            // 
            this.MTConnect1_4Spindle4StatusTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MTConnect1_4Spindle4StatusTabPage.Controls.Add(this.MTConnect1_4Spindle4GridControl);
            this.MTConnect1_4Spindle4StatusTabPage.Location = new System.Drawing.Point(8, 39);
            this.MTConnect1_4Spindle4StatusTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_4Spindle4StatusTabPage.Name = "MTConnect1_4Spindle4StatusTabPage";
            this.MTConnect1_4Spindle4StatusTabPage.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_4Spindle4StatusTabPage.TabIndex = 10;
            this.MTConnect1_4Spindle4StatusTabPage.Text = "Spindle 4";
            // 
            // MTConnect1_4Spindle4GridControl
            // 
            this.MTConnect1_4Spindle4GridControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnect1_4Spindle4GridControl.Location = new System.Drawing.Point(0, 0);
            this.MTConnect1_4Spindle4GridControl.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_4Spindle4GridControl.Name = "MTConnect1_4Spindle4GridControl";
            this.MTConnect1_4Spindle4GridControl.Padding = new System.Windows.Forms.Padding(0, 38, 0, 0);
            this.MTConnect1_4Spindle4GridControl.ShowSpindleName = true;
            this.MTConnect1_4Spindle4GridControl.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_4Spindle4GridControl.TabIndex = 0;
            this.MTConnect1_4Spindle4GridControl.SettingsChanged += new System.EventHandler(this.AnyGridControl_SettingsChanged);
            // 
            // MTConnect1_4Spindle5StatusTabPage
            // 
            this.MTConnect1_4Spindle5StatusTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MTConnect1_4Spindle5StatusTabPage.Controls.Add(this.MTConnect1_4Spindle5GridControl);
            this.MTConnect1_4Spindle5StatusTabPage.Location = new System.Drawing.Point(8, 39);
            this.MTConnect1_4Spindle5StatusTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_4Spindle5StatusTabPage.Name = "MTConnect1_4Spindle5StatusTabPage";
            this.MTConnect1_4Spindle5StatusTabPage.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_4Spindle5StatusTabPage.TabIndex = 11;
            this.MTConnect1_4Spindle5StatusTabPage.Text = "Spindle 5";
            // 
            // MTConnect1_4Spindle5GridControl
            // 
            this.MTConnect1_4Spindle5GridControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnect1_4Spindle5GridControl.Location = new System.Drawing.Point(0, 0);
            this.MTConnect1_4Spindle5GridControl.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnect1_4Spindle5GridControl.Name = "MTConnect1_4Spindle5GridControl";
            this.MTConnect1_4Spindle5GridControl.Padding = new System.Windows.Forms.Padding(0, 38, 0, 0);
            this.MTConnect1_4Spindle5GridControl.ShowSpindleName = true;
            this.MTConnect1_4Spindle5GridControl.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnect1_4Spindle5GridControl.TabIndex = 0;
            this.MTConnect1_4Spindle5GridControl.SettingsChanged += new System.EventHandler(this.AnyGridControl_SettingsChanged);
            // 
            // SpindleFeedRapidTabPage
            // 
            this.SpindleFeedRapidTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.SpindleFeedRapidTabPage.Controls.Add(this.MTConnectSpindleFeedRapidControl);
            this.SpindleFeedRapidTabPage.Location = new System.Drawing.Point(8, 39);
            this.SpindleFeedRapidTabPage.Margin = new System.Windows.Forms.Padding(6);
            this.SpindleFeedRapidTabPage.Name = "SpindleFeedRapidTabPage";
            this.SpindleFeedRapidTabPage.Padding = new System.Windows.Forms.Padding(6);
            this.SpindleFeedRapidTabPage.Size = new System.Drawing.Size(1190, 1568);
            this.SpindleFeedRapidTabPage.TabIndex = 3;
            this.SpindleFeedRapidTabPage.Text = "Spindle, Feed & Rapid";
            // 
            // MTConnectSpindleFeedRapidControl
            // 
            this.MTConnectSpindleFeedRapidControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnectSpindleFeedRapidControl.Location = new System.Drawing.Point(6, 6);
            this.MTConnectSpindleFeedRapidControl.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnectSpindleFeedRapidControl.Name = "MTConnectSpindleFeedRapidControl";
            this.MTConnectSpindleFeedRapidControl.ShowPredatorStyleSpindleOverride = false;
            this.MTConnectSpindleFeedRapidControl.Size = new System.Drawing.Size(1178, 1556);
            this.MTConnectSpindleFeedRapidControl.TabIndex = 1;
            this.MTConnectSpindleFeedRapidControl.SettingsChanged += new System.EventHandler(this.MTConnectControl_SettingsChanged);
            // 
            // CountersTabPage
            // 
            this.CountersTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.CountersTabPage.Controls.Add(this.MTConnectCountersControl);
            this.CountersTabPage.Location = new System.Drawing.Point(8, 39);
            this.CountersTabPage.Margin = new System.Windows.Forms.Padding(6);
            this.CountersTabPage.Name = "CountersTabPage";
            this.CountersTabPage.Size = new System.Drawing.Size(1190, 1568);
            this.CountersTabPage.TabIndex = 2;
            this.CountersTabPage.Text = "Counters";
            // 
            // MTConnectCountersControl
            // 
            this.MTConnectCountersControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnectCountersControl.Location = new System.Drawing.Point(0, 0);
            this.MTConnectCountersControl.Margin = new System.Windows.Forms.Padding(0);
            this.MTConnectCountersControl.Name = "MTConnectCountersControl";
            this.MTConnectCountersControl.ShowMaintenanceID = true;
            this.MTConnectCountersControl.ShowMaterial = true;
            this.MTConnectCountersControl.ShowNameOfCounter = false;
            this.MTConnectCountersControl.ShowOffsetDiameter = false;
            this.MTConnectCountersControl.ShowOffsetLength = false;
            this.MTConnectCountersControl.Size = new System.Drawing.Size(1190, 1568);
            this.MTConnectCountersControl.TabIndex = 0;
            this.MTConnectCountersControl.SettingsChanged += new System.EventHandler(this.MTConnectControl_SettingsChanged);
            // 
            // Tag1To10TabPage
            // 
            this.Tag1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag1To10TabPage.Controls.Add(this.Tag1To10Control);
            this.Tag1To10TabPage.Location = new System.Drawing.Point(8, 39);
            this.Tag1To10TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag1To10TabPage.Name = "Tag1To10TabPage";
            this.Tag1To10TabPage.Size = new System.Drawing.Size(1190, 1568);
            this.Tag1To10TabPage.TabIndex = 4;
            this.Tag1To10TabPage.Text = "Tag 1 - 10";
            // 
            // Tag1To10Control
            // 
            this.Tag1To10Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag1To10Control.Location = new System.Drawing.Point(0, 0);
            this.Tag1To10Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag1To10Control.Name = "Tag1To10Control";
            this.Tag1To10Control.RowLabels.AddRange(new string[] {
            "XPath 1",
            "XPath 2",
            "XPath 3",
            "XPath 4",
            "XPath 5",
            "XPath 6",
            "XPath 7",
            "XPath 8",
            "XPath 9",
            "XPath 10"});
            this.Tag1To10Control.Size = new System.Drawing.Size(1190, 1568);
            this.Tag1To10Control.TabIndex = 0;
            this.Tag1To10Control.SettingsChanged += new System.EventHandler(this.MTConnectControl_SettingsChanged);
            // 
            // Tag11To20TabPage
            // 
            this.Tag11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag11To20TabPage.Controls.Add(this.Tag11To20Control);
            this.Tag11To20TabPage.Location = new System.Drawing.Point(8, 39);
            this.Tag11To20TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag11To20TabPage.Name = "Tag11To20TabPage";
            this.Tag11To20TabPage.Size = new System.Drawing.Size(1190, 1568);
            this.Tag11To20TabPage.TabIndex = 5;
            this.Tag11To20TabPage.Text = "Tag 11 - 20";
            // 
            // Tag11To20Control
            // 
            this.Tag11To20Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag11To20Control.Location = new System.Drawing.Point(0, 0);
            this.Tag11To20Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag11To20Control.Name = "Tag11To20Control";
            this.Tag11To20Control.RowLabels.AddRange(new string[] {
            "XPath 11",
            "XPath 12",
            "XPath 13",
            "XPath 14",
            "XPath 15",
            "XPath 16",
            "XPath 17",
            "XPath 18",
            "XPath 19",
            "XPath 20"});
            this.Tag11To20Control.Size = new System.Drawing.Size(1190, 1568);
            this.Tag11To20Control.TabIndex = 0;
            this.Tag11To20Control.SettingsChanged += new System.EventHandler(this.MTConnectControl_SettingsChanged);
            // 
            // Tags21To30TabPage
            // 
            this.Tags21To30TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tags21To30TabPage.Controls.Add(this.Tag21To30Control);
            this.Tags21To30TabPage.Location = new System.Drawing.Point(8, 39);
            this.Tags21To30TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tags21To30TabPage.Name = "Tags21To30TabPage";
            this.Tags21To30TabPage.Size = new System.Drawing.Size(1190, 1568);
            this.Tags21To30TabPage.TabIndex = 12;
            this.Tags21To30TabPage.Text = "Tags 21 - 30";
            // 
            // Tag21To30Control
            // 
            this.Tag21To30Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag21To30Control.Location = new System.Drawing.Point(0, 0);
            this.Tag21To30Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag21To30Control.Name = "Tag21To30Control";
            this.Tag21To30Control.RowLabels.AddRange(new string[] {
            "XPath 11",
            "XPath 12",
            "XPath 13",
            "XPath 14",
            "XPath 15",
            "XPath 16",
            "XPath 17",
            "XPath 18",
            "XPath 19",
            "XPath 20"});
            this.Tag21To30Control.Size = new System.Drawing.Size(1190, 1568);
            this.Tag21To30Control.TabIndex = 1;
            // 
            // Tag31To40TabPage
            // 
            this.Tag31To40TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag31To40TabPage.Controls.Add(this.Tag31To40Control);
            this.Tag31To40TabPage.Location = new System.Drawing.Point(8, 39);
            this.Tag31To40TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag31To40TabPage.Name = "Tag31To40TabPage";
            this.Tag31To40TabPage.Size = new System.Drawing.Size(1190, 1568);
            this.Tag31To40TabPage.TabIndex = 13;
            this.Tag31To40TabPage.Text = "Tag 31 - 40";
            // 
            // Tag31To40Control
            // 
            this.Tag31To40Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag31To40Control.Location = new System.Drawing.Point(0, 0);
            this.Tag31To40Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag31To40Control.Name = "Tag31To40Control";
            this.Tag31To40Control.RowLabels.AddRange(new string[] {
            "XPath 11",
            "XPath 12",
            "XPath 13",
            "XPath 14",
            "XPath 15",
            "XPath 16",
            "XPath 17",
            "XPath 18",
            "XPath 19",
            "XPath 20"});
            this.Tag31To40Control.Size = new System.Drawing.Size(1190, 1568);
            this.Tag31To40Control.TabIndex = 2;
            // 
            // Tag41To50TabPage
            // 
            this.Tag41To50TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag41To50TabPage.Controls.Add(this.Tag41To50Control);
            this.Tag41To50TabPage.Location = new System.Drawing.Point(8, 39);
            this.Tag41To50TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag41To50TabPage.Name = "Tag41To50TabPage";
            this.Tag41To50TabPage.Size = new System.Drawing.Size(1190, 1568);
            this.Tag41To50TabPage.TabIndex = 14;
            this.Tag41To50TabPage.Text = "Tag 41 - 50";
            // 
            // Tag41To50Control
            // 
            this.Tag41To50Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag41To50Control.Location = new System.Drawing.Point(0, 0);
            this.Tag41To50Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag41To50Control.Name = "Tag41To50Control";
            this.Tag41To50Control.RowLabels.AddRange(new string[] {
            "XPath 11",
            "XPath 12",
            "XPath 13",
            "XPath 14",
            "XPath 15",
            "XPath 16",
            "XPath 17",
            "XPath 18",
            "XPath 19",
            "XPath 20"});
            this.Tag41To50Control.Size = new System.Drawing.Size(1190, 1568);
            this.Tag41To50Control.TabIndex = 3;
            // 
            // Threshold1To10TabPage
            // 
            this.Threshold1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Threshold1To10TabPage.Controls.Add(this.TagThreshold1To10Control);
            this.Threshold1To10TabPage.Location = new System.Drawing.Point(8, 39);
            this.Threshold1To10TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Threshold1To10TabPage.Name = "Threshold1To10TabPage";
            this.Threshold1To10TabPage.Size = new System.Drawing.Size(1190, 1568);
            this.Threshold1To10TabPage.TabIndex = 6;
            this.Threshold1To10TabPage.Text = "Threshold 1 - 10";
            // 
            // TagThreshold1To10Control
            // 
            this.TagThreshold1To10Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TagThreshold1To10Control.Location = new System.Drawing.Point(0, 0);
            this.TagThreshold1To10Control.Margin = new System.Windows.Forms.Padding(0);
            this.TagThreshold1To10Control.Name = "TagThreshold1To10Control";
            this.TagThreshold1To10Control.RowLabels.AddRange(new string[] {
            "XPath 1",
            "XPath 2",
            "XPath 3",
            "XPath 4",
            "XPath 5",
            "XPath 6",
            "XPath 7",
            "XPath 8",
            "XPath 9",
            "XPath 10"});
            this.TagThreshold1To10Control.Size = new System.Drawing.Size(1190, 1568);
            this.TagThreshold1To10Control.TabIndex = 0;
            this.TagThreshold1To10Control.SettingsChanged += new System.EventHandler(this.MTConnectControl_SettingsChanged);
            // 
            // Threshold11To20TabPage
            // 
            this.Threshold11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Threshold11To20TabPage.Controls.Add(this.TagThreshold11To20Control);
            this.Threshold11To20TabPage.Location = new System.Drawing.Point(8, 39);
            this.Threshold11To20TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Threshold11To20TabPage.Name = "Threshold11To20TabPage";
            this.Threshold11To20TabPage.Size = new System.Drawing.Size(1190, 1568);
            this.Threshold11To20TabPage.TabIndex = 7;
            this.Threshold11To20TabPage.Text = "Threshold 11 - 20";
            // 
            // TagThreshold11To20Control
            // 
            this.TagThreshold11To20Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TagThreshold11To20Control.Location = new System.Drawing.Point(0, 0);
            this.TagThreshold11To20Control.Margin = new System.Windows.Forms.Padding(0);
            this.TagThreshold11To20Control.Name = "TagThreshold11To20Control";
            this.TagThreshold11To20Control.RowLabels.AddRange(new string[] {
            "XPath 11",
            "XPath 12",
            "XPath 13",
            "XPath 14",
            "XPath 15",
            "XPath 16",
            "XPath 17",
            "XPath 18",
            "XPath 19",
            "XPath 20"});
            this.TagThreshold11To20Control.Size = new System.Drawing.Size(1190, 1568);
            this.TagThreshold11To20Control.TabIndex = 0;
            this.TagThreshold11To20Control.SettingsChanged += new System.EventHandler(this.MTConnectControl_SettingsChanged);
            // 
            // Threshold21To30TabPage
            // 
            this.Threshold21To30TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Threshold21To30TabPage.Controls.Add(this.TagThreshold21To30Control);
            this.Threshold21To30TabPage.Location = new System.Drawing.Point(8, 39);
            this.Threshold21To30TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Threshold21To30TabPage.Name = "Threshold21To30TabPage";
            this.Threshold21To30TabPage.Size = new System.Drawing.Size(1190, 1568);
            this.Threshold21To30TabPage.TabIndex = 15;
            this.Threshold21To30TabPage.Text = "Threshold 21 - 30";
            // 
            // TagThreshold21To30Control
            // 
            this.TagThreshold21To30Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TagThreshold21To30Control.Location = new System.Drawing.Point(0, 0);
            this.TagThreshold21To30Control.Margin = new System.Windows.Forms.Padding(0);
            this.TagThreshold21To30Control.Name = "TagThreshold21To30Control";
            this.TagThreshold21To30Control.RowLabels.AddRange(new string[] {
            "XPath 11",
            "XPath 12",
            "XPath 13",
            "XPath 14",
            "XPath 15",
            "XPath 16",
            "XPath 17",
            "XPath 18",
            "XPath 19",
            "XPath 20"});
            this.TagThreshold21To30Control.Size = new System.Drawing.Size(1190, 1568);
            this.TagThreshold21To30Control.TabIndex = 1;
            // 
            // Threshold31To40TabPage
            // 
            this.Threshold31To40TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Threshold31To40TabPage.Controls.Add(this.TagThreshold31To40Control);
            this.Threshold31To40TabPage.Location = new System.Drawing.Point(8, 39);
            this.Threshold31To40TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Threshold31To40TabPage.Name = "Threshold31To40TabPage";
            this.Threshold31To40TabPage.Size = new System.Drawing.Size(1190, 1568);
            this.Threshold31To40TabPage.TabIndex = 16;
            this.Threshold31To40TabPage.Text = "Threshold 31 - 40";
            // 
            // TagThreshold31To40Control
            // 
            this.TagThreshold31To40Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TagThreshold31To40Control.Location = new System.Drawing.Point(0, 0);
            this.TagThreshold31To40Control.Margin = new System.Windows.Forms.Padding(0);
            this.TagThreshold31To40Control.Name = "TagThreshold31To40Control";
            this.TagThreshold31To40Control.RowLabels.AddRange(new string[] {
            "XPath 11",
            "XPath 12",
            "XPath 13",
            "XPath 14",
            "XPath 15",
            "XPath 16",
            "XPath 17",
            "XPath 18",
            "XPath 19",
            "XPath 20"});
            this.TagThreshold31To40Control.Size = new System.Drawing.Size(1190, 1568);
            this.TagThreshold31To40Control.TabIndex = 1;
            // 
            // Threshold41To50TabPage
            // 
            this.Threshold41To50TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Threshold41To50TabPage.Controls.Add(this.TagThreshold41To50Control);
            this.Threshold41To50TabPage.Location = new System.Drawing.Point(8, 39);
            this.Threshold41To50TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Threshold41To50TabPage.Name = "Threshold41To50TabPage";
            this.Threshold41To50TabPage.Size = new System.Drawing.Size(1190, 1568);
            this.Threshold41To50TabPage.TabIndex = 17;
            this.Threshold41To50TabPage.Text = "Threshold 41 - 50";
            // 
            // TagThreshold41To50Control
            // 
            this.TagThreshold41To50Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TagThreshold41To50Control.Location = new System.Drawing.Point(0, 0);
            this.TagThreshold41To50Control.Margin = new System.Windows.Forms.Padding(0);
            this.TagThreshold41To50Control.Name = "TagThreshold41To50Control";
            this.TagThreshold41To50Control.RowLabels.AddRange(new string[] {
            "XPath 11",
            "XPath 12",
            "XPath 13",
            "XPath 14",
            "XPath 15",
            "XPath 16",
            "XPath 17",
            "XPath 18",
            "XPath 19",
            "XPath 20"});
            this.TagThreshold41To50Control.Size = new System.Drawing.Size(1190, 1568);
            this.TagThreshold41To50Control.TabIndex = 1;
            // 
            // predatorRichTextBox1
            // 
            this.predatorRichTextBox1.AutoHighlightColor = System.Drawing.Color.Blue;
            this.predatorRichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.predatorRichTextBox1.Location = new System.Drawing.Point(128, 107);
            this.predatorRichTextBox1.Multiline = false;
            this.predatorRichTextBox1.Name = "predatorRichTextBox1";
            this.predatorRichTextBox1.Size = new System.Drawing.Size(57, 20);
            this.predatorRichTextBox1.TabIndex = 56;
            // 
            // predatorRichTextBox3
            // 
            this.predatorRichTextBox3.AutoHighlightColor = System.Drawing.Color.Blue;
            this.predatorRichTextBox3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.predatorRichTextBox3.Location = new System.Drawing.Point(254, 107);
            this.predatorRichTextBox3.Multiline = false;
            this.predatorRichTextBox3.Name = "predatorRichTextBox3";
            this.predatorRichTextBox3.Size = new System.Drawing.Size(57, 20);
            this.predatorRichTextBox3.TabIndex = 58;
            // 
            // predatorRichTextBox5
            // 
            this.predatorRichTextBox5.AutoHighlightColor = System.Drawing.Color.Blue;
            this.predatorRichTextBox5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.predatorRichTextBox5.Location = new System.Drawing.Point(380, 107);
            this.predatorRichTextBox5.Multiline = false;
            this.predatorRichTextBox5.Name = "predatorRichTextBox5";
            this.predatorRichTextBox5.Size = new System.Drawing.Size(57, 20);
            this.predatorRichTextBox5.TabIndex = 60;
            // 
            // MTConnectConfigSetupControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(12F, 25F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.AutoScrollMinSize = new System.Drawing.Size(500, 840);
            this.AutoSize = true;
            this.Controls.Add(this.ConfigTabControl);
            this.Margin = new System.Windows.Forms.Padding(0);
            this.Name = "MTConnectConfigSetupControl";
            this.Size = new System.Drawing.Size(1206, 1615);
            this.ConfigTabControl.ResumeLayout(false);
            this.MachineConnectionTabPage.ResumeLayout(false);
            this.MachineConnectionTableLayoutPanel.ResumeLayout(false);
            this.MachineConnectionTableLayoutPanel.PerformLayout();
            this.MachineStatusTabPage.ResumeLayout(false);
            this.MachineStatusTableLayoutPanel.ResumeLayout(false);
            this.MachineStatusTableLayoutPanel.PerformLayout();
            this.VersionDynamicPanel.ResumeLayout(false);
            this.Version1_1TabPage.ResumeLayout(false);
            this.Version1_1TableLayoutPanel.ResumeLayout(false);
            this.Version1_2TabPage.ResumeLayout(false);
            this.Version1_2TableLayoutPanel.ResumeLayout(false);
            this.Version1_2TableLayoutPanel.PerformLayout();
            this.Version1_4TabPage.ResumeLayout(false);
            this.Version1_3TabPage.ResumeLayout(false);
            this.MTConnect1_3Spindle2StatusTabPage.ResumeLayout(false);
            this.MTConnect1_3Spindle3StatusTabPage.ResumeLayout(false);
            this.MTConnect1_3Spindle4StatusTabPage.ResumeLayout(false);
            this.MTConnect1_3Spindle5StatusTabPage.ResumeLayout(false);
            this.MTConnect1_4Spindle2StatusTabPage.ResumeLayout(false);
            this.MTConnect1_4Spindle3StatusTabPage.ResumeLayout(false);
            this.MTConnect1_4Spindle4StatusTabPage.ResumeLayout(false);
            this.MTConnect1_4Spindle5StatusTabPage.ResumeLayout(false);
            this.SpindleFeedRapidTabPage.ResumeLayout(false);
            this.CountersTabPage.ResumeLayout(false);
            this.Tag1To10TabPage.ResumeLayout(false);
            this.Tag11To20TabPage.ResumeLayout(false);
            this.Tags21To30TabPage.ResumeLayout(false);
            this.Tag31To40TabPage.ResumeLayout(false);
            this.Tag41To50TabPage.ResumeLayout(false);
            this.Threshold1To10TabPage.ResumeLayout(false);
            this.Threshold11To20TabPage.ResumeLayout(false);
            this.Threshold21To30TabPage.ResumeLayout(false);
            this.Threshold31To40TabPage.ResumeLayout(false);
            this.Threshold41To50TabPage.ResumeLayout(false);
            this.ResumeLayout(false);

        }
    }
}
