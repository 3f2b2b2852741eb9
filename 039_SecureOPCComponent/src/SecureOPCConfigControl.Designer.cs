using Predator.GUI;
using Predator.CNCService.Plugins.Standard_GUI;

namespace SecureOPCComponent
{
    partial class SecureOPCConfigControl
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.OPCTabControl = new System.Windows.Forms.TabControl();
            this.MachineConnectionTabPage = new System.Windows.Forms.TabPage();
            this.OPCTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.MachineIPLabel = new System.Windows.Forms.Label();
            this.OPCServerNameLabel = new System.Windows.Forms.Label();
            this.OPCConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl();
            this.MachineIPTextBox = new Predator.GUI.PingAddressBox();
            this.OPCServerNameTextBox = new System.Windows.Forms.TextBox();
            this.OPCPollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl();
            this.Tag1To10TabPage = new System.Windows.Forms.TabPage();
            this.Tag1_10Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Tag11To20TabPage = new System.Windows.Forms.TabPage();
            this.Tag11_20Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Tag21To30TabPage = new System.Windows.Forms.TabPage();
            this.Tag21_30Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Tag31To40TabPage = new System.Windows.Forms.TabPage();
            this.Tag31_40Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Tag41To50TabPage = new System.Windows.Forms.TabPage();
            this.Tag41_50Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.ThresholdTag1To10TabPage = new System.Windows.Forms.TabPage();
            this.TagThreshold1To10Control = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.ThresholdTag11To20TabPage = new System.Windows.Forms.TabPage();
            this.TagThreshold11To20Control = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.ThresholdTag21To30TabPage = new System.Windows.Forms.TabPage();
            this.TagThreshold21To30Control = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.ThresholdTag31To40TabPage = new System.Windows.Forms.TabPage();
            this.TagThreshold31To40Control = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.ThresholdTag41To50TabPage = new System.Windows.Forms.TabPage();
            this.TagThreshold41To50Control = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.OPCTabControl.SuspendLayout();
            this.MachineConnectionTabPage.SuspendLayout();
            this.OPCTableLayoutPanel.SuspendLayout();
            this.Tag1To10TabPage.SuspendLayout();
            this.Tag11To20TabPage.SuspendLayout();
            this.Tag21To30TabPage.SuspendLayout();
            this.Tag31To40TabPage.SuspendLayout();
            this.Tag41To50TabPage.SuspendLayout();
            this.ThresholdTag1To10TabPage.SuspendLayout();
            this.ThresholdTag11To20TabPage.SuspendLayout();
            this.ThresholdTag21To30TabPage.SuspendLayout();
            this.ThresholdTag31To40TabPage.SuspendLayout();
            this.ThresholdTag41To50TabPage.SuspendLayout();
            this.SuspendLayout();
            // 
            // OPCTabControl
            // 
            this.OPCTabControl.Controls.Add(this.MachineConnectionTabPage);
            this.OPCTabControl.Controls.Add(this.Tag1To10TabPage);
            this.OPCTabControl.Controls.Add(this.Tag11To20TabPage);
            this.OPCTabControl.Controls.Add(this.Tag21To30TabPage);
            this.OPCTabControl.Controls.Add(this.Tag31To40TabPage);
            this.OPCTabControl.Controls.Add(this.Tag41To50TabPage);
            this.OPCTabControl.Controls.Add(this.ThresholdTag1To10TabPage);
            this.OPCTabControl.Controls.Add(this.ThresholdTag11To20TabPage);
            this.OPCTabControl.Controls.Add(this.ThresholdTag21To30TabPage);
            this.OPCTabControl.Controls.Add(this.ThresholdTag31To40TabPage);
            this.OPCTabControl.Controls.Add(this.ThresholdTag41To50TabPage);
            this.OPCTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.OPCTabControl.Location = new System.Drawing.Point(0, 0);
            this.OPCTabControl.Margin = new System.Windows.Forms.Padding(0);
            this.OPCTabControl.Name = "OPCTabControl";
            this.OPCTabControl.SelectedIndex = 0;
            this.OPCTabControl.Size = new System.Drawing.Size(520, 510);
            this.OPCTabControl.TabIndex = 0;
            // 
            // MachineConnectionTabPage
            // 
            this.MachineConnectionTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MachineConnectionTabPage.Controls.Add(this.OPCTableLayoutPanel);
            this.MachineConnectionTabPage.Location = new System.Drawing.Point(4, 22);
            this.MachineConnectionTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MachineConnectionTabPage.Name = "MachineConnectionTabPage";
            this.MachineConnectionTabPage.Size = new System.Drawing.Size(512, 484);
            this.MachineConnectionTabPage.TabIndex = 0;
            this.MachineConnectionTabPage.Text = "Connection";
            // 
            // OPCTableLayoutPanel
            // 
            this.OPCTableLayoutPanel.ColumnCount = 4;
            this.OPCTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125F));
            this.OPCTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.OPCTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.OPCTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.OPCTableLayoutPanel.Controls.Add(this.MachineIPLabel, 0, 1);
            this.OPCTableLayoutPanel.Controls.Add(this.OPCServerNameLabel, 0, 2);
            this.OPCTableLayoutPanel.Controls.Add(this.OPCConnectionMachineStatusControl, 0, 5);
            this.OPCTableLayoutPanel.Controls.Add(this.MachineIPTextBox, 1, 1);
            this.OPCTableLayoutPanel.Controls.Add(this.OPCServerNameTextBox, 1, 2);
            this.OPCTableLayoutPanel.Controls.Add(this.OPCPollTimersControl, 0, 3);
            this.OPCTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.OPCTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.OPCTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.OPCTableLayoutPanel.Name = "OPCTableLayoutPanel";
            this.OPCTableLayoutPanel.RowCount = 7;
            this.OPCTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.OPCTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.OPCTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.OPCTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.OPCTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.OPCTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.OPCTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.OPCTableLayoutPanel.Size = new System.Drawing.Size(512, 484);
            this.OPCTableLayoutPanel.TabIndex = 0;
            // 
            // MachineIPLabel
            // 
            this.MachineIPLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineIPLabel.Location = new System.Drawing.Point(3, 20);
            this.MachineIPLabel.Name = "MachineIPLabel";
            this.MachineIPLabel.Size = new System.Drawing.Size(119, 26);
            this.MachineIPLabel.TabIndex = 0;
            this.MachineIPLabel.Text = "Machine IP";
            this.MachineIPLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // OPCServerNameLabel
            // 
            this.OPCServerNameLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.OPCServerNameLabel.Location = new System.Drawing.Point(3, 46);
            this.OPCServerNameLabel.Name = "OPCServerNameLabel";
            this.OPCServerNameLabel.Size = new System.Drawing.Size(119, 26);
            this.OPCServerNameLabel.TabIndex = 2;
            this.OPCServerNameLabel.Text = "OPC Server Name";
            this.OPCServerNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // OPCConnectionMachineStatusControl
            // 
            this.OPCTableLayoutPanel.SetColumnSpan(this.OPCConnectionMachineStatusControl, 4);
            this.OPCConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.OPCConnectionMachineStatusControl.Location = new System.Drawing.Point(0, 139);
            this.OPCConnectionMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
            this.OPCConnectionMachineStatusControl.Name = "OPCConnectionMachineStatusControl";
            this.OPCConnectionMachineStatusControl.ShowUnavailable = false;
            this.OPCConnectionMachineStatusControl.Size = new System.Drawing.Size(512, 325);
            this.OPCConnectionMachineStatusControl.TabIndex = 4;
            this.OPCConnectionMachineStatusControl.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            //  MachineIPTextBox
            //
            this.MachineIPTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.OPCTableLayoutPanel.SetColumnSpan(this.MachineIPTextBox, 3);
            this.MachineIPTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineIPTextBox.DoFileSystem = false;
            this.MachineIPTextBox.DoHttp = false;
            this.MachineIPTextBox.Location = new System.Drawing.Point(128, 23);
            this.MachineIPTextBox.Name = "MachineIPTextBox";
            this.MachineIPTextBox.Size = new System.Drawing.Size(381, 20);
            this.MachineIPTextBox.TabIndex = 1;
            this.MachineIPTextBox.TextChanged += new System.EventHandler(this.Any_SettingsChanged);
            this.MachineIPTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.MachineIPTextBox_KeyPress);
            // 
            // OPCServerNameTextBox
            // 
            this.OPCTableLayoutPanel.SetColumnSpan(this.OPCServerNameTextBox, 3);
            this.OPCServerNameTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.OPCServerNameTextBox.Location = new System.Drawing.Point(128, 49);
            this.OPCServerNameTextBox.Name = "OPCServerNameTextBox";
            this.OPCServerNameTextBox.Size = new System.Drawing.Size(381, 20);
            this.OPCServerNameTextBox.TabIndex = 3;
            this.OPCServerNameTextBox.TextChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // OPCPollTimersControl
            // 
            this.OPCTableLayoutPanel.SetColumnSpan(this.OPCPollTimersControl, 3);
            this.OPCPollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.OPCPollTimersControl.Location = new System.Drawing.Point(0, 72);
            this.OPCPollTimersControl.Margin = new System.Windows.Forms.Padding(0);
            this.OPCPollTimersControl.Name = "OPCPollTimersControl";
            this.OPCPollTimersControl.Size = new System.Drawing.Size(317, 47);
            this.OPCPollTimersControl.TabIndex = 6;
            this.OPCPollTimersControl.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // Tag1To10TabPage
            // 
            this.Tag1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag1To10TabPage.Controls.Add(this.Tag1_10Control);
            this.Tag1To10TabPage.Location = new System.Drawing.Point(4, 22);
            this.Tag1To10TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag1To10TabPage.Name = "Tag1To10TabPage";
            this.Tag1To10TabPage.Size = new System.Drawing.Size(512, 484);
            this.Tag1To10TabPage.TabIndex = 1;
            this.Tag1To10TabPage.Text = "Tag 1 - 10";
            // 
            // Tag1_10Control
            // 
            this.Tag1_10Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag1_10Control.Location = new System.Drawing.Point(0, 0);
            this.Tag1_10Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag1_10Control.Name = "Tag1_10Control";
            this.Tag1_10Control.Size = new System.Drawing.Size(512, 484);
            this.Tag1_10Control.TabIndex = 0;
            this.Tag1_10Control.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // Tag11To20TabPage
            // 
            this.Tag11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag11To20TabPage.Controls.Add(this.Tag11_20Control);
            this.Tag11To20TabPage.Location = new System.Drawing.Point(4, 22);
            this.Tag11To20TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag11To20TabPage.Name = "Tag11To20TabPage";
            this.Tag11To20TabPage.Size = new System.Drawing.Size(512, 484);
            this.Tag11To20TabPage.TabIndex = 2;
            this.Tag11To20TabPage.Text = "Tag 11 - 20";
            // 
            // Tag11_20Control
            // 
            this.Tag11_20Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag11_20Control.Location = new System.Drawing.Point(0, 0);
            this.Tag11_20Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag11_20Control.Name = "Tag11_20Control";
            this.Tag11_20Control.RowLabels.AddRange(new string[] {
            "Item 11",
            "Item 12",
            "Item 13",
            "Item 14",
            "Item 15",
            "Item 16",
            "Item 17",
            "Item 18",
            "Item 19",
            "Item 20"});
            this.Tag11_20Control.Size = new System.Drawing.Size(512, 484);
            this.Tag11_20Control.TabIndex = 0;
            this.Tag11_20Control.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // Tag21To30TabPage
            // 
            this.Tag21To30TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag21To30TabPage.Controls.Add(this.Tag21_30Control);
            this.Tag21To30TabPage.Location = new System.Drawing.Point(4, 22);
            this.Tag21To30TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag21To30TabPage.Name = "Tag21To30TabPage";
            this.Tag21To30TabPage.Size = new System.Drawing.Size(512, 484);
            this.Tag21To30TabPage.TabIndex = 5;
            this.Tag21To30TabPage.Text = "Tag 21 - 30";
            // 
            // Tag21_30Control
            // 
            this.Tag21_30Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag21_30Control.Location = new System.Drawing.Point(0, 0);
            this.Tag21_30Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag21_30Control.Name = "Tag21_30Control";
            this.Tag21_30Control.RowLabels.AddRange(new string[] {
            "Item 21",
            "Item 22",
            "Item 23",
            "Item 24",
            "Item 25",
            "Item 26",
            "Item 27",
            "Item 28",
            "Item 29",
            "Item 30"});
            this.Tag21_30Control.Size = new System.Drawing.Size(512, 484);
            this.Tag21_30Control.TabIndex = 1;
            this.Tag21_30Control.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // Tag31To40TabPage
            // 
            this.Tag31To40TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag31To40TabPage.Controls.Add(this.Tag31_40Control);
            this.Tag31To40TabPage.Location = new System.Drawing.Point(4, 22);
            this.Tag31To40TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag31To40TabPage.Name = "Tag31To40TabPage";
            this.Tag31To40TabPage.Size = new System.Drawing.Size(512, 484);
            this.Tag31To40TabPage.TabIndex = 6;
            this.Tag31To40TabPage.Text = "Tag 31 - 40";
            // 
            // Tag31_40Control
            // 
            this.Tag31_40Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag31_40Control.Location = new System.Drawing.Point(0, 0);
            this.Tag31_40Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag31_40Control.Name = "Tag31_40Control";
            this.Tag31_40Control.RowLabels.AddRange(new string[] {
            "Item 31",
            "Item 32",
            "Item 33",
            "Item 34",
            "Item 35",
            "Item 36",
            "Item 37",
            "Item 38",
            "Item 39",
            "Item 40"});
            this.Tag31_40Control.Size = new System.Drawing.Size(512, 484);
            this.Tag31_40Control.TabIndex = 1;
            this.Tag31_40Control.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // Tag41To50TabPage
            // 
            this.Tag41To50TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag41To50TabPage.Controls.Add(this.Tag41_50Control);
            this.Tag41To50TabPage.Location = new System.Drawing.Point(4, 22);
            this.Tag41To50TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag41To50TabPage.Name = "Tag41To50TabPage";
            this.Tag41To50TabPage.Size = new System.Drawing.Size(512, 484);
            this.Tag41To50TabPage.TabIndex = 7;
            this.Tag41To50TabPage.Text = "Tag 41 - 50";
            // 
            // Tag41_50Control
            // 
            this.Tag41_50Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag41_50Control.Location = new System.Drawing.Point(0, 0);
            this.Tag41_50Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag41_50Control.Name = "Tag41_50Control";
            this.Tag41_50Control.RowLabels.AddRange(new string[] {
            "Item 41",
            "Item 42",
            "Item 43",
            "Item 44",
            "Item 45",
            "Item 46",
            "Item 47",
            "Item 48",
            "Item 49",
            "Item 50"});
            this.Tag41_50Control.Size = new System.Drawing.Size(512, 484);
            this.Tag41_50Control.TabIndex = 1;
            this.Tag41_50Control.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // ThresholdTag1To10TabPage
            // 
            this.ThresholdTag1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdTag1To10TabPage.Controls.Add(this.TagThreshold1To10Control);
            this.ThresholdTag1To10TabPage.Location = new System.Drawing.Point(4, 22);
            this.ThresholdTag1To10TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdTag1To10TabPage.Name = "ThresholdTag1To10TabPage";
            this.ThresholdTag1To10TabPage.Size = new System.Drawing.Size(512, 484);
            this.ThresholdTag1To10TabPage.TabIndex = 3;
            this.ThresholdTag1To10TabPage.Text = "Threshold Tag 1 - 10";
            // 
            // TagThreshold1To10Control
            // 
            this.TagThreshold1To10Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TagThreshold1To10Control.Location = new System.Drawing.Point(0, 0);
            this.TagThreshold1To10Control.Margin = new System.Windows.Forms.Padding(0);
            this.TagThreshold1To10Control.Name = "TagThreshold1To10Control";
            this.TagThreshold1To10Control.Size = new System.Drawing.Size(512, 484);
            this.TagThreshold1To10Control.TabIndex = 0;
            this.TagThreshold1To10Control.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // ThresholdTag11To20TabPage
            // 
            this.ThresholdTag11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdTag11To20TabPage.Controls.Add(this.TagThreshold11To20Control);
            this.ThresholdTag11To20TabPage.Location = new System.Drawing.Point(4, 22);
            this.ThresholdTag11To20TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdTag11To20TabPage.Name = "ThresholdTag11To20TabPage";
            this.ThresholdTag11To20TabPage.Size = new System.Drawing.Size(512, 484);
            this.ThresholdTag11To20TabPage.TabIndex = 4;
            this.ThresholdTag11To20TabPage.Text = "Threshold Tag 11 - 20";
            // 
            // TagThreshold11To20Control
            // 
            this.TagThreshold11To20Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TagThreshold11To20Control.Location = new System.Drawing.Point(0, 0);
            this.TagThreshold11To20Control.Margin = new System.Windows.Forms.Padding(0);
            this.TagThreshold11To20Control.Name = "TagThreshold11To20Control";
            this.TagThreshold11To20Control.RowLabels.AddRange(new string[] {
            "Item 11",
            "Item 12",
            "Item 13",
            "Item 14",
            "Item 15",
            "Item 16",
            "Item 17",
            "Item 18",
            "Item 19",
            "Item 20"});
            this.TagThreshold11To20Control.Size = new System.Drawing.Size(512, 484);
            this.TagThreshold11To20Control.TabIndex = 0;
            this.TagThreshold11To20Control.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // ThresholdTag21To30TabPage
            // 
            this.ThresholdTag21To30TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdTag21To30TabPage.Controls.Add(this.TagThreshold21To30Control);
            this.ThresholdTag21To30TabPage.Location = new System.Drawing.Point(4, 22);
            this.ThresholdTag21To30TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdTag21To30TabPage.Name = "ThresholdTag21To30TabPage";
            this.ThresholdTag21To30TabPage.Size = new System.Drawing.Size(512, 484);
            this.ThresholdTag21To30TabPage.TabIndex = 8;
            this.ThresholdTag21To30TabPage.Text = "Threshold Tag 21 - 30";
            // 
            // TagThreshold21To30Control
            // 
            this.TagThreshold21To30Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TagThreshold21To30Control.Location = new System.Drawing.Point(0, 0);
            this.TagThreshold21To30Control.Margin = new System.Windows.Forms.Padding(0);
            this.TagThreshold21To30Control.Name = "TagThreshold21To30Control";
            this.TagThreshold21To30Control.RowLabels.AddRange(new string[] {
            "Item 21",
            "Item 22",
            "Item 23",
            "Item 24",
            "Item 25",
            "Item 26",
            "Item 27",
            "Item 28",
            "Item 29",
            "Item 30"});
            this.TagThreshold21To30Control.Size = new System.Drawing.Size(512, 484);
            this.TagThreshold21To30Control.TabIndex = 1;
            this.TagThreshold21To30Control.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // ThresholdTag31To40TabPage
            // 
            this.ThresholdTag31To40TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdTag31To40TabPage.Controls.Add(this.TagThreshold31To40Control);
            this.ThresholdTag31To40TabPage.Location = new System.Drawing.Point(4, 22);
            this.ThresholdTag31To40TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdTag31To40TabPage.Name = "ThresholdTag31To40TabPage";
            this.ThresholdTag31To40TabPage.Size = new System.Drawing.Size(512, 484);
            this.ThresholdTag31To40TabPage.TabIndex = 9;
            this.ThresholdTag31To40TabPage.Text = "Threshold Tag 31 - 40";
            // 
            // TagThreshold31To40Control
            // 
            this.TagThreshold31To40Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TagThreshold31To40Control.Location = new System.Drawing.Point(0, 0);
            this.TagThreshold31To40Control.Margin = new System.Windows.Forms.Padding(0);
            this.TagThreshold31To40Control.Name = "TagThreshold31To40Control";
            this.TagThreshold31To40Control.RowLabels.AddRange(new string[] {
            "Item 31",
            "Item 32",
            "Item 33",
            "Item 34",
            "Item 35",
            "Item 36",
            "Item 37",
            "Item 38",
            "Item 39",
            "Item 40"});
            this.TagThreshold31To40Control.Size = new System.Drawing.Size(512, 484);
            this.TagThreshold31To40Control.TabIndex = 1;
            this.TagThreshold31To40Control.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // ThresholdTag41To50TabPage
            // 
            this.ThresholdTag41To50TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdTag41To50TabPage.Controls.Add(this.TagThreshold41To50Control);
            this.ThresholdTag41To50TabPage.Location = new System.Drawing.Point(4, 22);
            this.ThresholdTag41To50TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdTag41To50TabPage.Name = "ThresholdTag41To50TabPage";
            this.ThresholdTag41To50TabPage.Size = new System.Drawing.Size(512, 484);
            this.ThresholdTag41To50TabPage.TabIndex = 10;
            this.ThresholdTag41To50TabPage.Text = "Threshold Tag 41 - 50";
            // 
            // TagThreshold41To50Control
            // 
            this.TagThreshold41To50Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TagThreshold41To50Control.Location = new System.Drawing.Point(0, 0);
            this.TagThreshold41To50Control.Margin = new System.Windows.Forms.Padding(0);
            this.TagThreshold41To50Control.Name = "TagThreshold41To50Control";
            this.TagThreshold41To50Control.RowLabels.AddRange(new string[] {
            "Item 41",
            "Item 42",
            "Item 43",
            "Item 44",
            "Item 45",
            "Item 46",
            "Item 47",
            "Item 48",
            "Item 49",
            "Item 50"});
            this.TagThreshold41To50Control.Size = new System.Drawing.Size(512, 484);
            this.TagThreshold41To50Control.TabIndex = 1;
            this.TagThreshold41To50Control.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // SecureOPCConfigControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.AutoScrollMinSize = new System.Drawing.Size(500, 510);
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.Controls.Add(this.OPCTabControl);
            this.Margin = new System.Windows.Forms.Padding(0);
            this.Name = "SecureOPCConfigControl";
            this.Size = new System.Drawing.Size(520, 510);
            this.OPCTabControl.ResumeLayout(false);
            this.MachineConnectionTabPage.ResumeLayout(false);
            this.OPCTableLayoutPanel.ResumeLayout(false);
            this.Tag1To10TabPage.ResumeLayout(false);
            this.Tag11To20TabPage.ResumeLayout(false);
            this.Tag21To30TabPage.ResumeLayout(false);
            this.Tag31To40TabPage.ResumeLayout(false);
            this.Tag41To50TabPage.ResumeLayout(false);
            this.ThresholdTag1To10TabPage.ResumeLayout(false);
            this.ThresholdTag11To20TabPage.ResumeLayout(false);
            this.ThresholdTag21To30TabPage.ResumeLayout(false);
            this.ThresholdTag31To40TabPage.ResumeLayout(false);
            this.ThresholdTag41To50TabPage.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TabControl OPCTabControl;
        private System.Windows.Forms.TabPage MachineConnectionTabPage;
        private System.Windows.Forms.TabPage Tag1To10TabPage;
        private System.Windows.Forms.TableLayoutPanel OPCTableLayoutPanel;
        private System.Windows.Forms.Label MachineIPLabel;
        private System.Windows.Forms.Label OPCServerNameLabel;
        private ConnectionMachineStatusControl OPCConnectionMachineStatusControl;
        private PingAddressBox MachineIPTextBox;
        private System.Windows.Forms.TextBox OPCServerNameTextBox;
        private System.Windows.Forms.TabPage Tag11To20TabPage;
        private System.Windows.Forms.TabPage ThresholdTag1To10TabPage;
        private System.Windows.Forms.TabPage ThresholdTag11To20TabPage;
        private TagControl Tag1_10Control;
        private TagControl Tag11_20Control;
        private TagThresholdControl TagThreshold1To10Control;
        private TagThresholdControl TagThreshold11To20Control;
        private System.Windows.Forms.TabPage Tag21To30TabPage;
        private System.Windows.Forms.TabPage Tag31To40TabPage;
        private System.Windows.Forms.TabPage Tag41To50TabPage;
        private System.Windows.Forms.TabPage ThresholdTag21To30TabPage;
        private System.Windows.Forms.TabPage ThresholdTag31To40TabPage;
        private System.Windows.Forms.TabPage ThresholdTag41To50TabPage;
        private TagControl Tag21_30Control;
        private TagControl Tag31_40Control;
        private TagControl Tag41_50Control;
        private TagThresholdControl TagThreshold21To30Control;
        private TagThresholdControl TagThreshold31To40Control;
        private TagThresholdControl TagThreshold41To50Control;
        private PollTimersControl OPCPollTimersControl;
    }
}
