namespace AccessComponent
{
    partial class AccessConfigControl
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
            this.AccessTabControl = new System.Windows.Forms.TabControl();
            this.MachineConnectionTabPage = new System.Windows.Forms.TabPage();
            this.QueryTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.QueryConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl();
            this.label10 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.UserNameTextBox = new System.Windows.Forms.TextBox();
            this.PasswordTextBox = new System.Windows.Forms.TextBox();
            this.AccessPollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl();
            this.DatabasePathAddressBox = new Predator.GUI.PingAddressBox();
            this.Query1To10TabPage = new System.Windows.Forms.TabPage();
            this.Tag1To10Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Query11To20TabPage = new System.Windows.Forms.TabPage();
            this.Tag11To20Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Query21To30TabPage = new System.Windows.Forms.TabPage();
            this.Tag21To30Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Query31To40TabPage = new System.Windows.Forms.TabPage();
            this.Tag31To40Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Query41To50TabPage = new System.Windows.Forms.TabPage();
            this.Tag41To50Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.ThresholdQuery1To10TabPage = new System.Windows.Forms.TabPage();
            this.Threshold1To10Control = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.ThresholdQuery11To20TabPage = new System.Windows.Forms.TabPage();
            this.Threshold11To20Control = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.ThresholdQuery21To30TabPage = new System.Windows.Forms.TabPage();
            this.Threshold21To30Control = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.ThresholdQuery31To40TabPage = new System.Windows.Forms.TabPage();
            this.Threshold31To40Control = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.ThresholdQuery41To50TabPage = new System.Windows.Forms.TabPage();
            this.Threshold41To50Control = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.AccessTabControl.SuspendLayout();
            this.MachineConnectionTabPage.SuspendLayout();
            this.QueryTableLayoutPanel.SuspendLayout();
            this.Query1To10TabPage.SuspendLayout();
            this.Query11To20TabPage.SuspendLayout();
            this.Query21To30TabPage.SuspendLayout();
            this.Query31To40TabPage.SuspendLayout();
            this.Query41To50TabPage.SuspendLayout();
            this.ThresholdQuery1To10TabPage.SuspendLayout();
            this.ThresholdQuery11To20TabPage.SuspendLayout();
            this.ThresholdQuery21To30TabPage.SuspendLayout();
            this.ThresholdQuery31To40TabPage.SuspendLayout();
            this.ThresholdQuery41To50TabPage.SuspendLayout();
            this.SuspendLayout();
            // 
            // AccessTabControl
            // 
            this.AccessTabControl.Controls.Add(this.MachineConnectionTabPage);
            this.AccessTabControl.Controls.Add(this.Query1To10TabPage);
            this.AccessTabControl.Controls.Add(this.Query11To20TabPage);
            this.AccessTabControl.Controls.Add(this.Query21To30TabPage);
            this.AccessTabControl.Controls.Add(this.Query31To40TabPage);
            this.AccessTabControl.Controls.Add(this.Query41To50TabPage);
            this.AccessTabControl.Controls.Add(this.ThresholdQuery1To10TabPage);
            this.AccessTabControl.Controls.Add(this.ThresholdQuery11To20TabPage);
            this.AccessTabControl.Controls.Add(this.ThresholdQuery21To30TabPage);
            this.AccessTabControl.Controls.Add(this.ThresholdQuery31To40TabPage);
            this.AccessTabControl.Controls.Add(this.ThresholdQuery41To50TabPage);
            this.AccessTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AccessTabControl.Location = new System.Drawing.Point(0, 0);
            this.AccessTabControl.Margin = new System.Windows.Forms.Padding(0);
            this.AccessTabControl.Name = "AccessTabControl";
            this.AccessTabControl.SelectedIndex = 0;
            this.AccessTabControl.Size = new System.Drawing.Size(1040, 981);
            this.AccessTabControl.TabIndex = 0;
            // 
            // MachineConnectionTabPage
            // 
            this.MachineConnectionTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MachineConnectionTabPage.Controls.Add(this.QueryTableLayoutPanel);
            this.MachineConnectionTabPage.Location = new System.Drawing.Point(8, 39);
            this.MachineConnectionTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MachineConnectionTabPage.Name = "MachineConnectionTabPage";
            this.MachineConnectionTabPage.Size = new System.Drawing.Size(1024, 934);
            this.MachineConnectionTabPage.TabIndex = 0;
            this.MachineConnectionTabPage.Text = "Connection";
            // 
            // QueryTableLayoutPanel
            // 
            this.QueryTableLayoutPanel.ColumnCount = 5;
            this.QueryTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250F));
            this.QueryTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 31.13208F));
            this.QueryTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.86792F));
            this.QueryTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.86792F));
            this.QueryTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 31.13208F));
            this.QueryTableLayoutPanel.Controls.Add(this.QueryConnectionMachineStatusControl, 0, 5);
            this.QueryTableLayoutPanel.Controls.Add(this.label10, 0, 1);
            this.QueryTableLayoutPanel.Controls.Add(this.label8, 0, 2);
            this.QueryTableLayoutPanel.Controls.Add(this.label9, 3, 2);
            this.QueryTableLayoutPanel.Controls.Add(this.UserNameTextBox, 1, 2);
            this.QueryTableLayoutPanel.Controls.Add(this.PasswordTextBox, 4, 2);
            this.QueryTableLayoutPanel.Controls.Add(this.AccessPollTimersControl, 0, 3);
            this.QueryTableLayoutPanel.Controls.Add(this.DatabasePathAddressBox, 1, 1);
            this.QueryTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.QueryTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.QueryTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.QueryTableLayoutPanel.Name = "QueryTableLayoutPanel";
            this.QueryTableLayoutPanel.RowCount = 7;
            this.QueryTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
            this.QueryTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.QueryTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.QueryTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.QueryTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
            this.QueryTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.QueryTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
            this.QueryTableLayoutPanel.Size = new System.Drawing.Size(1024, 934);
            this.QueryTableLayoutPanel.TabIndex = 0;
            // 
            // QueryConnectionMachineStatusControl
            // 
            this.QueryTableLayoutPanel.SetColumnSpan(this.QueryConnectionMachineStatusControl, 5);
            this.QueryConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.QueryConnectionMachineStatusControl.Location = new System.Drawing.Point(0, 254);
            this.QueryConnectionMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
            this.QueryConnectionMachineStatusControl.Name = "QueryConnectionMachineStatusControl";
            this.QueryConnectionMachineStatusControl.ShowUnavailable = false;
            this.QueryConnectionMachineStatusControl.Size = new System.Drawing.Size(1024, 680);
            this.QueryConnectionMachineStatusControl.TabIndex = 11;
            this.QueryConnectionMachineStatusControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // label10
            // 
            this.label10.AutoSize = true;
            this.label10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label10.Location = new System.Drawing.Point(6, 38);
            this.label10.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(238, 43);
            this.label10.TabIndex = 2;
            this.label10.Text = "Database Path";
            this.label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label8.Location = new System.Drawing.Point(6, 81);
            this.label8.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(238, 43);
            this.label8.TabIndex = 12;
            this.label8.Text = "User Name";
            this.label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label9.Location = new System.Drawing.Point(642, 81);
            this.label9.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(134, 43);
            this.label9.TabIndex = 13;
            this.label9.Text = "Password";
            this.label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // UserNameTextBox
            // 
            this.UserNameTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.UserNameTextBox.Location = new System.Drawing.Point(256, 87);
            this.UserNameTextBox.Margin = new System.Windows.Forms.Padding(6);
            this.UserNameTextBox.Name = "UserNameTextBox";
            this.UserNameTextBox.Size = new System.Drawing.Size(228, 31);
            this.UserNameTextBox.TabIndex = 14;
            this.UserNameTextBox.TextChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            this.UserNameTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyControl_KeyPress);
            // 
            // PasswordTextBox
            // 
            this.PasswordTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.PasswordTextBox.Location = new System.Drawing.Point(788, 87);
            this.PasswordTextBox.Margin = new System.Windows.Forms.Padding(6);
            this.PasswordTextBox.Name = "PasswordTextBox";
            this.PasswordTextBox.Size = new System.Drawing.Size(230, 31);
            this.PasswordTextBox.TabIndex = 15;
            this.PasswordTextBox.UseSystemPasswordChar = true;
            this.PasswordTextBox.TextChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            this.PasswordTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.AnyControl_KeyPress);
            // 
            // AccessPollTimersControl
            // 
            this.QueryTableLayoutPanel.SetColumnSpan(this.AccessPollTimersControl, 3);
            this.AccessPollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AccessPollTimersControl.Location = new System.Drawing.Point(0, 124);
            this.AccessPollTimersControl.Margin = new System.Windows.Forms.Padding(0);
            this.AccessPollTimersControl.Name = "AccessPollTimersControl";
            this.AccessPollTimersControl.Size = new System.Drawing.Size(636, 92);
            this.AccessPollTimersControl.TabIndex = 16;
            this.AccessPollTimersControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // DatabasePathAddressBox
            // 
            this.DatabasePathAddressBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.QueryTableLayoutPanel.SetColumnSpan(this.DatabasePathAddressBox, 4);
            this.DatabasePathAddressBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.DatabasePathAddressBox.Location = new System.Drawing.Point(256, 44);
            this.DatabasePathAddressBox.Margin = new System.Windows.Forms.Padding(6);
            this.DatabasePathAddressBox.Multiline = false;
            this.DatabasePathAddressBox.Name = "DatabasePathAddressBox";
            this.DatabasePathAddressBox.Size = new System.Drawing.Size(762, 31);
            this.DatabasePathAddressBox.TabIndex = 17;
            // 
            // Query1To10TabPage
            // 
            this.Query1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Query1To10TabPage.Controls.Add(this.Tag1To10Control);
            this.Query1To10TabPage.Location = new System.Drawing.Point(8, 39);
            this.Query1To10TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Query1To10TabPage.Name = "Query1To10TabPage";
            this.Query1To10TabPage.Size = new System.Drawing.Size(1024, 934);
            this.Query1To10TabPage.TabIndex = 1;
            this.Query1To10TabPage.Text = "Query 1 - 10";
            // 
            // Tag1To10Control
            // 
            this.Tag1To10Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag1To10Control.Location = new System.Drawing.Point(0, 0);
            this.Tag1To10Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag1To10Control.Name = "Tag1To10Control";
            this.Tag1To10Control.RowLabels.AddRange(new string[] {
            "Query 1",
            "Query 2",
            "Query 3",
            "Query 4",
            "Query 5",
            "Query 6",
            "Query 7",
            "Query 8",
            "Query 9",
            "Query 10"});
            this.Tag1To10Control.Size = new System.Drawing.Size(1024, 934);
            this.Tag1To10Control.TabIndex = 0;
            this.Tag1To10Control.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // Query11To20TabPage
            // 
            this.Query11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Query11To20TabPage.Controls.Add(this.Tag11To20Control);
            this.Query11To20TabPage.Location = new System.Drawing.Point(8, 39);
            this.Query11To20TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Query11To20TabPage.Name = "Query11To20TabPage";
            this.Query11To20TabPage.Size = new System.Drawing.Size(1024, 934);
            this.Query11To20TabPage.TabIndex = 2;
            this.Query11To20TabPage.Text = "Query 11 - 20";
            // 
            // Tag11To20Control
            // 
            this.Tag11To20Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag11To20Control.Location = new System.Drawing.Point(0, 0);
            this.Tag11To20Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag11To20Control.Name = "Tag11To20Control";
            this.Tag11To20Control.RowLabels.AddRange(new string[] {
            "Query 11",
            "Query 12",
            "Query 13",
            "Query 14",
            "Query 15",
            "Query 16",
            "Query 17",
            "Query 18",
            "Query 19",
            "Query 20"});
            this.Tag11To20Control.Size = new System.Drawing.Size(1024, 934);
            this.Tag11To20Control.TabIndex = 0;
            this.Tag11To20Control.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // Query21To30TabPage
            // 
            this.Query21To30TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Query21To30TabPage.Controls.Add(this.Tag21To30Control);
            this.Query21To30TabPage.Location = new System.Drawing.Point(8, 39);
            this.Query21To30TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Query21To30TabPage.Name = "Query21To30TabPage";
            this.Query21To30TabPage.Size = new System.Drawing.Size(1024, 934);
            this.Query21To30TabPage.TabIndex = 5;
            this.Query21To30TabPage.Text = "Query 21 - 30";
            // 
            // Tag21To30Control
            // 
            this.Tag21To30Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag21To30Control.Location = new System.Drawing.Point(0, 0);
            this.Tag21To30Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag21To30Control.Name = "Tag21To30Control";
            this.Tag21To30Control.RowLabels.AddRange(new string[] {
            "Query 21",
            "Query 22",
            "Query 23",
            "Query 24",
            "Query 25",
            "Query 26",
            "Query 27",
            "Query 28",
            "Query 29",
            "Query 30"});
            this.Tag21To30Control.Size = new System.Drawing.Size(1024, 934);
            this.Tag21To30Control.TabIndex = 1;
            this.Tag21To30Control.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // Query31To40TabPage
            // 
            this.Query31To40TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Query31To40TabPage.Controls.Add(this.Tag31To40Control);
            this.Query31To40TabPage.Location = new System.Drawing.Point(8, 39);
            this.Query31To40TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Query31To40TabPage.Name = "Query31To40TabPage";
            this.Query31To40TabPage.Size = new System.Drawing.Size(1024, 934);
            this.Query31To40TabPage.TabIndex = 6;
            this.Query31To40TabPage.Text = "Query 31 - 40";
            // 
            // Tag31To40Control
            // 
            this.Tag31To40Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag31To40Control.Location = new System.Drawing.Point(0, 0);
            this.Tag31To40Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag31To40Control.Name = "Tag31To40Control";
            this.Tag31To40Control.RowLabels.AddRange(new string[] {
            "Query 31",
            "Query 32",
            "Query 33",
            "Query 34",
            "Query 35",
            "Query 36",
            "Query 37",
            "Query 38",
            "Query 39",
            "Query 40"});
            this.Tag31To40Control.Size = new System.Drawing.Size(1024, 934);
            this.Tag31To40Control.TabIndex = 1;
            this.Tag31To40Control.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // Query41To50TabPage
            // 
            this.Query41To50TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Query41To50TabPage.Controls.Add(this.Tag41To50Control);
            this.Query41To50TabPage.Location = new System.Drawing.Point(8, 39);
            this.Query41To50TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Query41To50TabPage.Name = "Query41To50TabPage";
            this.Query41To50TabPage.Size = new System.Drawing.Size(1024, 934);
            this.Query41To50TabPage.TabIndex = 7;
            this.Query41To50TabPage.Text = "Query 41 - 50";
            // 
            // Tag41To50Control
            // 
            this.Tag41To50Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag41To50Control.Location = new System.Drawing.Point(0, 0);
            this.Tag41To50Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag41To50Control.Name = "Tag41To50Control";
            this.Tag41To50Control.RowLabels.AddRange(new string[] {
            "Query 41",
            "Query 42",
            "Query 43",
            "Query 44",
            "Query 45",
            "Query 46",
            "Query 47",
            "Query 48",
            "Query 49",
            "Query 50"});
            this.Tag41To50Control.Size = new System.Drawing.Size(1024, 934);
            this.Tag41To50Control.TabIndex = 1;
            this.Tag41To50Control.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // ThresholdQuery1To10TabPage
            // 
            this.ThresholdQuery1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdQuery1To10TabPage.Controls.Add(this.Threshold1To10Control);
            this.ThresholdQuery1To10TabPage.Location = new System.Drawing.Point(8, 39);
            this.ThresholdQuery1To10TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdQuery1To10TabPage.Name = "ThresholdQuery1To10TabPage";
            this.ThresholdQuery1To10TabPage.Size = new System.Drawing.Size(1024, 934);
            this.ThresholdQuery1To10TabPage.TabIndex = 3;
            this.ThresholdQuery1To10TabPage.Text = "Threshold Query 1 - 10";
            // 
            // Threshold1To10Control
            // 
            this.Threshold1To10Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Threshold1To10Control.Location = new System.Drawing.Point(0, 0);
            this.Threshold1To10Control.Margin = new System.Windows.Forms.Padding(0);
            this.Threshold1To10Control.Name = "Threshold1To10Control";
            this.Threshold1To10Control.RowLabels.AddRange(new string[] {
            "Query 1",
            "Query 2",
            "Query 3",
            "Query 4",
            "Query 5",
            "Query 6",
            "Query 7",
            "Query 8",
            "Query 9",
            "Query 10"});
            this.Threshold1To10Control.Size = new System.Drawing.Size(1024, 934);
            this.Threshold1To10Control.TabIndex = 0;
            this.Threshold1To10Control.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // ThresholdQuery11To20TabPage
            // 
            this.ThresholdQuery11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdQuery11To20TabPage.Controls.Add(this.Threshold11To20Control);
            this.ThresholdQuery11To20TabPage.Location = new System.Drawing.Point(8, 39);
            this.ThresholdQuery11To20TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdQuery11To20TabPage.Name = "ThresholdQuery11To20TabPage";
            this.ThresholdQuery11To20TabPage.Size = new System.Drawing.Size(1024, 934);
            this.ThresholdQuery11To20TabPage.TabIndex = 4;
            this.ThresholdQuery11To20TabPage.Text = "Threshold Query 11 - 20";
            // 
            // Threshold11To20Control
            // 
            this.Threshold11To20Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Threshold11To20Control.Location = new System.Drawing.Point(0, 0);
            this.Threshold11To20Control.Margin = new System.Windows.Forms.Padding(0);
            this.Threshold11To20Control.Name = "Threshold11To20Control";
            this.Threshold11To20Control.RowLabels.AddRange(new string[] {
            "Query 11",
            "Query 12",
            "Query 13",
            "Query 14",
            "Query 15",
            "Query 16",
            "Query 17",
            "Query 18",
            "Query 19",
            "Query 20"});
            this.Threshold11To20Control.Size = new System.Drawing.Size(1024, 934);
            this.Threshold11To20Control.TabIndex = 0;
            this.Threshold11To20Control.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // ThresholdQuery21To30TabPage
            // 
            this.ThresholdQuery21To30TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdQuery21To30TabPage.Controls.Add(this.Threshold21To30Control);
            this.ThresholdQuery21To30TabPage.Location = new System.Drawing.Point(8, 39);
            this.ThresholdQuery21To30TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdQuery21To30TabPage.Name = "ThresholdQuery21To30TabPage";
            this.ThresholdQuery21To30TabPage.Size = new System.Drawing.Size(1024, 934);
            this.ThresholdQuery21To30TabPage.TabIndex = 8;
            this.ThresholdQuery21To30TabPage.Text = "Threshold Query 21 - 30";
            // 
            // Threshold21To30Control
            // 
            this.Threshold21To30Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Threshold21To30Control.Location = new System.Drawing.Point(0, 0);
            this.Threshold21To30Control.Margin = new System.Windows.Forms.Padding(0);
            this.Threshold21To30Control.Name = "Threshold21To30Control";
            this.Threshold21To30Control.RowLabels.AddRange(new string[] {
            "Query 21",
            "Query 22",
            "Query 23",
            "Query 24",
            "Query 25",
            "Query 26",
            "Query 27",
            "Query 28",
            "Query 29",
            "Query 30"});
            this.Threshold21To30Control.Size = new System.Drawing.Size(1024, 934);
            this.Threshold21To30Control.TabIndex = 1;
            this.Threshold21To30Control.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // ThresholdQuery31To40TabPage
            // 
            this.ThresholdQuery31To40TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdQuery31To40TabPage.Controls.Add(this.Threshold31To40Control);
            this.ThresholdQuery31To40TabPage.Location = new System.Drawing.Point(8, 39);
            this.ThresholdQuery31To40TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdQuery31To40TabPage.Name = "ThresholdQuery31To40TabPage";
            this.ThresholdQuery31To40TabPage.Size = new System.Drawing.Size(1024, 934);
            this.ThresholdQuery31To40TabPage.TabIndex = 9;
            this.ThresholdQuery31To40TabPage.Text = "Threshold Query 31 - 40";
            // 
            // Threshold31To40Control
            // 
            this.Threshold31To40Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Threshold31To40Control.Location = new System.Drawing.Point(0, 0);
            this.Threshold31To40Control.Margin = new System.Windows.Forms.Padding(0);
            this.Threshold31To40Control.Name = "Threshold31To40Control";
            this.Threshold31To40Control.RowLabels.AddRange(new string[] {
            "Query 31",
            "Query 32",
            "Query 33",
            "Query 34",
            "Query 35",
            "Query 36",
            "Query 37",
            "Query 38",
            "Query 39",
            "Query 40"});
            this.Threshold31To40Control.Size = new System.Drawing.Size(1024, 934);
            this.Threshold31To40Control.TabIndex = 1;
            this.Threshold31To40Control.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // ThresholdQuery41To50TabPage
            // 
            this.ThresholdQuery41To50TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdQuery41To50TabPage.Controls.Add(this.Threshold41To50Control);
            this.ThresholdQuery41To50TabPage.Location = new System.Drawing.Point(8, 39);
            this.ThresholdQuery41To50TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdQuery41To50TabPage.Name = "ThresholdQuery41To50TabPage";
            this.ThresholdQuery41To50TabPage.Size = new System.Drawing.Size(1024, 934);
            this.ThresholdQuery41To50TabPage.TabIndex = 10;
            this.ThresholdQuery41To50TabPage.Text = "Threshold Query 41 - 50";
            // 
            // Threshold41To50Control
            // 
            this.Threshold41To50Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Threshold41To50Control.Location = new System.Drawing.Point(0, 0);
            this.Threshold41To50Control.Margin = new System.Windows.Forms.Padding(0);
            this.Threshold41To50Control.Name = "Threshold41To50Control";
            this.Threshold41To50Control.RowLabels.AddRange(new string[] {
            "Query 41",
            "Query 42",
            "Query 43",
            "Query 44",
            "Query 45",
            "Query 46",
            "Query 47",
            "Query 48",
            "Query 49",
            "Query 50"});
            this.Threshold41To50Control.Size = new System.Drawing.Size(1024, 934);
            this.Threshold41To50Control.TabIndex = 1;
            this.Threshold41To50Control.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // AccessConfigControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(12F, 25F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.AutoScrollMinSize = new System.Drawing.Size(500, 510);
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.Controls.Add(this.AccessTabControl);
            this.Margin = new System.Windows.Forms.Padding(0);
            this.Name = "AccessConfigControl";
            this.Size = new System.Drawing.Size(1040, 981);
            this.AccessTabControl.ResumeLayout(false);
            this.MachineConnectionTabPage.ResumeLayout(false);
            this.QueryTableLayoutPanel.ResumeLayout(false);
            this.QueryTableLayoutPanel.PerformLayout();
            this.Query1To10TabPage.ResumeLayout(false);
            this.Query11To20TabPage.ResumeLayout(false);
            this.Query21To30TabPage.ResumeLayout(false);
            this.Query31To40TabPage.ResumeLayout(false);
            this.Query41To50TabPage.ResumeLayout(false);
            this.ThresholdQuery1To10TabPage.ResumeLayout(false);
            this.ThresholdQuery11To20TabPage.ResumeLayout(false);
            this.ThresholdQuery21To30TabPage.ResumeLayout(false);
            this.ThresholdQuery31To40TabPage.ResumeLayout(false);
            this.ThresholdQuery41To50TabPage.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TabControl AccessTabControl;
        private System.Windows.Forms.TabPage MachineConnectionTabPage;
        private System.Windows.Forms.TabPage Query1To10TabPage;
        private System.Windows.Forms.TableLayoutPanel QueryTableLayoutPanel;
        private Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl QueryConnectionMachineStatusControl;
        private System.Windows.Forms.TabPage Query11To20TabPage;
        private System.Windows.Forms.TabPage ThresholdQuery1To10TabPage;
        private System.Windows.Forms.TabPage ThresholdQuery11To20TabPage;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.TextBox UserNameTextBox;
        private System.Windows.Forms.TextBox PasswordTextBox;
        private Predator.CNCService.Plugins.Standard_GUI.TagControl Tag1To10Control;
        private Predator.CNCService.Plugins.Standard_GUI.TagControl Tag11To20Control;
        private Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl Threshold1To10Control;
        private Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl Threshold11To20Control;
        private System.Windows.Forms.TabPage Query21To30TabPage;
        private System.Windows.Forms.TabPage Query31To40TabPage;
        private System.Windows.Forms.TabPage Query41To50TabPage;
        private System.Windows.Forms.TabPage ThresholdQuery21To30TabPage;
        private System.Windows.Forms.TabPage ThresholdQuery31To40TabPage;
        private System.Windows.Forms.TabPage ThresholdQuery41To50TabPage;
        private Predator.CNCService.Plugins.Standard_GUI.TagControl Tag21To30Control;
        private Predator.CNCService.Plugins.Standard_GUI.TagControl Tag31To40Control;
        private Predator.CNCService.Plugins.Standard_GUI.TagControl Tag41To50Control;
        private Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl Threshold21To30Control;
        private Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl Threshold31To40Control;
        private Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl Threshold41To50Control;
        private Predator.CNCService.Plugins.Standard_GUI.PollTimersControl AccessPollTimersControl;
        private Predator.GUI.PingAddressBox DatabasePathAddressBox;
    }
}
