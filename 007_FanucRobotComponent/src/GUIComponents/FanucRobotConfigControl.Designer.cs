namespace FanucRobotComponent.GUIComponents
{
    partial class FanucRobotConfigControl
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FanucRobotConfigControl));
            this.ConfigTabControl = new System.Windows.Forms.TabControl();
            this.MachineConnectionTabPage = new System.Windows.Forms.TabPage();
            this.MachineStatusTabPage = new System.Windows.Forms.TabPage();
            this.FanucRobotMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.MachineStatusControl();
            this.Counters = new System.Windows.Forms.TabPage();
            this.FocasRobotCountersPageControl = new Predator.CNCService.Plugins.Standard_GUI.CountersControl();
            this.DigitalIOTabPage1To10 = new System.Windows.Forms.TabPage();
            this.FanucRobotDigitalIO1To10Control = new Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl();
            this.DigitalIOTabPage11To20 = new System.Windows.Forms.TabPage();
            this.FanucRobotDigitalIO11To20Control = new Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl();
            this.DigitalIOTabPage21To30 = new System.Windows.Forms.TabPage();
            this.FanucRobotDigitalIO21To30Control = new Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl();
            this.DigitalIOTabPage31To40 = new System.Windows.Forms.TabPage();
            this.FanucRobotDigitalIO31To40Control = new Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl();
            this.DigitalIOTabPage41To50 = new System.Windows.Forms.TabPage();
            this.FanucRobotDigitalIO41To50Control = new Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl();
            this.RegisterTabPage = new System.Windows.Forms.TabPage();
            this.Register1To10Control = new FanucRobotComponent.GUIComponents.RegisterControl();
            this.FanucRobotPollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl();
            this.FanucRobotConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl();
            this.RobotHostTextBox = new Predator.GUI.PingAddressBox();
            this.label1 = new System.Windows.Forms.Label();
            this.MachineConnectionTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.ConfigTabControl.SuspendLayout();
            this.MachineConnectionTabPage.SuspendLayout();
            this.MachineStatusTabPage.SuspendLayout();
            this.Counters.SuspendLayout();
            this.DigitalIOTabPage1To10.SuspendLayout();
            this.DigitalIOTabPage11To20.SuspendLayout();
            this.DigitalIOTabPage21To30.SuspendLayout();
            this.DigitalIOTabPage31To40.SuspendLayout();
            this.DigitalIOTabPage41To50.SuspendLayout();
            this.RegisterTabPage.SuspendLayout();
            this.MachineConnectionTableLayoutPanel.SuspendLayout();
            this.SuspendLayout();
            // 
            // ConfigTabControl
            // 
            this.ConfigTabControl.Controls.Add(this.MachineConnectionTabPage);
            this.ConfigTabControl.Controls.Add(this.MachineStatusTabPage);
            this.ConfigTabControl.Controls.Add(this.Counters);
            this.ConfigTabControl.Controls.Add(this.DigitalIOTabPage1To10);
            this.ConfigTabControl.Controls.Add(this.DigitalIOTabPage11To20);
            this.ConfigTabControl.Controls.Add(this.DigitalIOTabPage21To30);
            this.ConfigTabControl.Controls.Add(this.DigitalIOTabPage31To40);
            this.ConfigTabControl.Controls.Add(this.DigitalIOTabPage41To50);
            this.ConfigTabControl.Controls.Add(this.RegisterTabPage);
            this.ConfigTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ConfigTabControl.Location = new System.Drawing.Point(0, 0);
            this.ConfigTabControl.Margin = new System.Windows.Forms.Padding(0);
            this.ConfigTabControl.Name = "ConfigTabControl";
            this.ConfigTabControl.SelectedIndex = 0;
            this.ConfigTabControl.Size = new System.Drawing.Size(520, 354);
            this.ConfigTabControl.TabIndex = 0;
            // 
            // MachineConnectionTabPage
            // 
            this.MachineConnectionTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MachineConnectionTabPage.Controls.Add(this.MachineConnectionTableLayoutPanel);
            this.MachineConnectionTabPage.Location = new System.Drawing.Point(4, 22);
            this.MachineConnectionTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MachineConnectionTabPage.Name = "MachineConnectionTabPage";
            this.MachineConnectionTabPage.Size = new System.Drawing.Size(512, 328);
            this.MachineConnectionTabPage.TabIndex = 0;
            this.MachineConnectionTabPage.Text = "Connection";
            // 
            // MachineStatusTabPage
            // 
            this.MachineStatusTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MachineStatusTabPage.Controls.Add(this.FanucRobotMachineStatusControl);
            this.MachineStatusTabPage.Location = new System.Drawing.Point(4, 22);
            this.MachineStatusTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MachineStatusTabPage.Name = "MachineStatusTabPage";
            this.MachineStatusTabPage.Size = new System.Drawing.Size(512, 328);
            this.MachineStatusTabPage.TabIndex = 2;
            this.MachineStatusTabPage.Text = "Status";
            // 
            // FanucRobotMachineStatusControl
            // 
            this.FanucRobotMachineStatusControl.AutoScroll = true;
            this.FanucRobotMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FanucRobotMachineStatusControl.Location = new System.Drawing.Point(0, 0);
            this.FanucRobotMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
            this.FanucRobotMachineStatusControl.Name = "FanucRobotMachineStatusControl";
            this.FanucRobotMachineStatusControl.OverrideOptions = ((System.Collections.Generic.List<string>)(resources.GetObject("FanucRobotMachineStatusControl.OverrideOptions")));
            this.FanucRobotMachineStatusControl.OverrideStatusColor = System.Drawing.Color.Green;
            this.FanucRobotMachineStatusControl.ShowAuto = false;
            this.FanucRobotMachineStatusControl.ShowEdit = false;
            this.FanucRobotMachineStatusControl.ShowFenceBroken = true;
            this.FanucRobotMachineStatusControl.ShowHandBroken = true;
            this.FanucRobotMachineStatusControl.ShowHandle = false;
            this.FanucRobotMachineStatusControl.ShowIdle = false;
            this.FanucRobotMachineStatusControl.ShowInitToIdle = false;
            this.FanucRobotMachineStatusControl.ShowJog = false;
            this.FanucRobotMachineStatusControl.ShowManual = false;
            this.FanucRobotMachineStatusControl.ShowMDI = false;
            this.FanucRobotMachineStatusControl.ShowOverride = false;
            this.FanucRobotMachineStatusControl.ShowPaused = false;
            this.FanucRobotMachineStatusControl.ShowSingleBlock = false;
            this.FanucRobotMachineStatusControl.ShowTeachPendant = true;
            this.FanucRobotMachineStatusControl.Size = new System.Drawing.Size(512, 328);
            this.FanucRobotMachineStatusControl.StatusOverrideType = null;
            this.FanucRobotMachineStatusControl.StatusToOverride = null;
            this.FanucRobotMachineStatusControl.StatusToOverrideEnabled = false;
            this.FanucRobotMachineStatusControl.TabIndex = 0;
            this.FanucRobotMachineStatusControl.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            // 
            // Counters
            // 
            this.Counters.BackColor = System.Drawing.SystemColors.Control;
            this.Counters.Controls.Add(this.FocasRobotCountersPageControl);
            this.Counters.Location = new System.Drawing.Point(4, 22);
            this.Counters.Margin = new System.Windows.Forms.Padding(0);
            this.Counters.Name = "Counters";
            this.Counters.Size = new System.Drawing.Size(512, 328);
            this.Counters.TabIndex = 7;
            this.Counters.Text = "Counters";
            // 
            // FocasRobotCountersPageControl
            // 
            this.FocasRobotCountersPageControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FocasRobotCountersPageControl.Location = new System.Drawing.Point(0, 0);
            this.FocasRobotCountersPageControl.Margin = new System.Windows.Forms.Padding(0);
            this.FocasRobotCountersPageControl.Name = "FocasRobotCountersPageControl";
            this.FocasRobotCountersPageControl.ShowNameOfCounter = false;
            this.FocasRobotCountersPageControl.ShowOffsetDiameter = false;
            this.FocasRobotCountersPageControl.ShowOffsetLength = false;
            this.FocasRobotCountersPageControl.ShowOperatorID = false;
            this.FocasRobotCountersPageControl.ShowPalletID = false;
            this.FocasRobotCountersPageControl.ShowPartCount = false;
            this.FocasRobotCountersPageControl.ShowPartID = false;
            this.FocasRobotCountersPageControl.ShowToolNumber = false;
            this.FocasRobotCountersPageControl.Size = new System.Drawing.Size(512, 328);
            this.FocasRobotCountersPageControl.TabIndex = 0;
            this.FocasRobotCountersPageControl.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            // 
            // DigitalIOTabPage1To10
            // 
            this.DigitalIOTabPage1To10.Controls.Add(this.FanucRobotDigitalIO1To10Control);
            this.DigitalIOTabPage1To10.Location = new System.Drawing.Point(4, 22);
            this.DigitalIOTabPage1To10.Margin = new System.Windows.Forms.Padding(0);
            this.DigitalIOTabPage1To10.Name = "DigitalIOTabPage1To10";
            this.DigitalIOTabPage1To10.Size = new System.Drawing.Size(512, 328);
            this.DigitalIOTabPage1To10.TabIndex = 1;
            this.DigitalIOTabPage1To10.Text = "Digital IO 1-10";
            this.DigitalIOTabPage1To10.UseVisualStyleBackColor = true;
            // 
            // FanucRobotDigitalIO1To10Control
            // 
            this.FanucRobotDigitalIO1To10Control.AddressTypes.AddRange(new string[] {
            "DIN",
            "DOUT",
            "SI",
            "SO",
            "RDI",
            "RDO"});
            this.FanucRobotDigitalIO1To10Control.BackColor = System.Drawing.SystemColors.Control;
            this.FanucRobotDigitalIO1To10Control.BitFieldSize = default(Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl.AddressSize);
            this.FanucRobotDigitalIO1To10Control.DisplayAddressType = true;
            this.FanucRobotDigitalIO1To10Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FanucRobotDigitalIO1To10Control.Location = new System.Drawing.Point(0, 0);
            this.FanucRobotDigitalIO1To10Control.Margin = new System.Windows.Forms.Padding(0);
            this.FanucRobotDigitalIO1To10Control.Name = "FanucRobotDigitalIO1To10Control";
            this.FanucRobotDigitalIO1To10Control.Size = new System.Drawing.Size(512, 328);
            this.FanucRobotDigitalIO1To10Control.TabIndex = 0;
            this.FanucRobotDigitalIO1To10Control.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            // 
            // DigitalIOTabPage11To20
            // 
            this.DigitalIOTabPage11To20.BackColor = System.Drawing.SystemColors.Control;
            this.DigitalIOTabPage11To20.Controls.Add(this.FanucRobotDigitalIO11To20Control);
            this.DigitalIOTabPage11To20.Location = new System.Drawing.Point(4, 22);
            this.DigitalIOTabPage11To20.Margin = new System.Windows.Forms.Padding(0);
            this.DigitalIOTabPage11To20.Name = "DigitalIOTabPage11To20";
            this.DigitalIOTabPage11To20.Size = new System.Drawing.Size(512, 328);
            this.DigitalIOTabPage11To20.TabIndex = 3;
            this.DigitalIOTabPage11To20.Text = "Digital IO 11-20";
            // 
            // FanucRobotDigitalIO11To20Control
            // 
            this.FanucRobotDigitalIO11To20Control.AddressTypes.AddRange(new string[] {
            "DIN",
            "DOUT",
            "SI",
            "SO",
            "RDI",
            "RDO"});
            this.FanucRobotDigitalIO11To20Control.BackColor = System.Drawing.SystemColors.Control;
            this.FanucRobotDigitalIO11To20Control.BitFieldSize = default(Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl.AddressSize);
            this.FanucRobotDigitalIO11To20Control.DisplayAddressType = true;
            this.FanucRobotDigitalIO11To20Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FanucRobotDigitalIO11To20Control.Location = new System.Drawing.Point(0, 0);
            this.FanucRobotDigitalIO11To20Control.Margin = new System.Windows.Forms.Padding(0);
            this.FanucRobotDigitalIO11To20Control.Name = "FanucRobotDigitalIO11To20Control";
            this.FanucRobotDigitalIO11To20Control.RowLabels.AddRange(new string[] {
            "11th Digital IO",
            "12th Digital IO",
            "13th Digital IO",
            "14th Digital IO",
            "15th Digital IO",
            "16th Digital IO",
            "17th Digital IO",
            "18th Digital IO",
            "19th Digital IO",
            "20th Digital IO"});
            this.FanucRobotDigitalIO11To20Control.Size = new System.Drawing.Size(512, 328);
            this.FanucRobotDigitalIO11To20Control.TabIndex = 1;
            this.FanucRobotDigitalIO11To20Control.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            // 
            // DigitalIOTabPage21To30
            // 
            this.DigitalIOTabPage21To30.BackColor = System.Drawing.SystemColors.Control;
            this.DigitalIOTabPage21To30.Controls.Add(this.FanucRobotDigitalIO21To30Control);
            this.DigitalIOTabPage21To30.Location = new System.Drawing.Point(4, 22);
            this.DigitalIOTabPage21To30.Margin = new System.Windows.Forms.Padding(0);
            this.DigitalIOTabPage21To30.Name = "DigitalIOTabPage21To30";
            this.DigitalIOTabPage21To30.Size = new System.Drawing.Size(512, 328);
            this.DigitalIOTabPage21To30.TabIndex = 4;
            this.DigitalIOTabPage21To30.Text = "Digital IO 21-30";
            // 
            // FanucRobotDigitalIO21To30Control
            // 
            this.FanucRobotDigitalIO21To30Control.AddressTypes.AddRange(new string[] {
            "DIN",
            "DOUT",
            "SI",
            "SO",
            "RDI",
            "RDO"});
            this.FanucRobotDigitalIO21To30Control.BackColor = System.Drawing.SystemColors.Control;
            this.FanucRobotDigitalIO21To30Control.BitFieldSize = default(Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl.AddressSize);
            this.FanucRobotDigitalIO21To30Control.DisplayAddressType = true;
            this.FanucRobotDigitalIO21To30Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FanucRobotDigitalIO21To30Control.Location = new System.Drawing.Point(0, 0);
            this.FanucRobotDigitalIO21To30Control.Margin = new System.Windows.Forms.Padding(0);
            this.FanucRobotDigitalIO21To30Control.Name = "FanucRobotDigitalIO21To30Control";
            this.FanucRobotDigitalIO21To30Control.RowLabels.AddRange(new string[] {
            "21st Digital IO",
            "22nd Digital IO",
            "23rd Digital IO",
            "24th Digital IO",
            "25th Digital IO",
            "26th Digital IO",
            "27th Digital IO",
            "28th Digital IO",
            "29th Digital IO",
            "30th Digital IO"});
            this.FanucRobotDigitalIO21To30Control.Size = new System.Drawing.Size(512, 328);
            this.FanucRobotDigitalIO21To30Control.TabIndex = 2;
            this.FanucRobotDigitalIO21To30Control.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            // 
            // DigitalIOTabPage31To40
            // 
            this.DigitalIOTabPage31To40.BackColor = System.Drawing.SystemColors.Control;
            this.DigitalIOTabPage31To40.Controls.Add(this.FanucRobotDigitalIO31To40Control);
            this.DigitalIOTabPage31To40.Location = new System.Drawing.Point(4, 22);
            this.DigitalIOTabPage31To40.Margin = new System.Windows.Forms.Padding(0);
            this.DigitalIOTabPage31To40.Name = "DigitalIOTabPage31To40";
            this.DigitalIOTabPage31To40.Size = new System.Drawing.Size(512, 328);
            this.DigitalIOTabPage31To40.TabIndex = 5;
            this.DigitalIOTabPage31To40.Text = "Digital IO 31-40";
            // 
            // FanucRobotDigitalIO31To40Control
            // 
            this.FanucRobotDigitalIO31To40Control.AddressTypes.AddRange(new string[] {
            "DIN",
            "DOUT",
            "SI",
            "SO",
            "RDI",
            "RDO"});
            this.FanucRobotDigitalIO31To40Control.BackColor = System.Drawing.SystemColors.Control;
            this.FanucRobotDigitalIO31To40Control.BitFieldSize = default(Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl.AddressSize);
            this.FanucRobotDigitalIO31To40Control.DisplayAddressType = true;
            this.FanucRobotDigitalIO31To40Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FanucRobotDigitalIO31To40Control.Location = new System.Drawing.Point(0, 0);
            this.FanucRobotDigitalIO31To40Control.Margin = new System.Windows.Forms.Padding(0);
            this.FanucRobotDigitalIO31To40Control.Name = "FanucRobotDigitalIO31To40Control";
            this.FanucRobotDigitalIO31To40Control.RowLabels.AddRange(new string[] {
            "31st Digital IO",
            "32nd Digital IO",
            "33rd Digital IO",
            "34th Digital IO",
            "35th Digital IO",
            "36th Digital IO",
            "37th Digital IO",
            "38th Digital IO",
            "39th Digital IO",
            "40th Digital IO"});
            this.FanucRobotDigitalIO31To40Control.Size = new System.Drawing.Size(512, 328);
            this.FanucRobotDigitalIO31To40Control.TabIndex = 3;
            this.FanucRobotDigitalIO31To40Control.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            // 
            // DigitalIOTabPage41To50
            // 
            this.DigitalIOTabPage41To50.BackColor = System.Drawing.SystemColors.Control;
            this.DigitalIOTabPage41To50.Controls.Add(this.FanucRobotDigitalIO41To50Control);
            this.DigitalIOTabPage41To50.Location = new System.Drawing.Point(4, 22);
            this.DigitalIOTabPage41To50.Margin = new System.Windows.Forms.Padding(0);
            this.DigitalIOTabPage41To50.Name = "DigitalIOTabPage41To50";
            this.DigitalIOTabPage41To50.Size = new System.Drawing.Size(512, 328);
            this.DigitalIOTabPage41To50.TabIndex = 6;
            this.DigitalIOTabPage41To50.Text = "Digital IO 41-50";
            // 
            // FanucRobotDigitalIO41To50Control
            // 
            this.FanucRobotDigitalIO41To50Control.AddressTypes.AddRange(new string[] {
            "DIN",
            "DOUT",
            "SI",
            "SO",
            "RDI",
            "RDO"});
            this.FanucRobotDigitalIO41To50Control.BackColor = System.Drawing.SystemColors.Control;
            this.FanucRobotDigitalIO41To50Control.BitFieldSize = default(Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl.AddressSize);
            this.FanucRobotDigitalIO41To50Control.DisplayAddressType = true;
            this.FanucRobotDigitalIO41To50Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FanucRobotDigitalIO41To50Control.Location = new System.Drawing.Point(0, 0);
            this.FanucRobotDigitalIO41To50Control.Margin = new System.Windows.Forms.Padding(0);
            this.FanucRobotDigitalIO41To50Control.Name = "FanucRobotDigitalIO41To50Control";
            this.FanucRobotDigitalIO41To50Control.RowLabels.AddRange(new string[] {
            "41st Digital IO",
            "42nd Digital IO",
            "43rd Digital IO",
            "44th Digital IO",
            "45th Digital IO",
            "46th Digital IO",
            "47th Digital IO",
            "48th Digital IO",
            "49th Digital IO",
            "50th Digital IO"});
            this.FanucRobotDigitalIO41To50Control.Size = new System.Drawing.Size(512, 328);
            this.FanucRobotDigitalIO41To50Control.TabIndex = 3;
            this.FanucRobotDigitalIO41To50Control.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            // 
            // RegisterTabPage
            // 
            this.RegisterTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.RegisterTabPage.Controls.Add(this.Register1To10Control);
            this.RegisterTabPage.Location = new System.Drawing.Point(4, 22);
            this.RegisterTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.RegisterTabPage.Name = "RegisterTabPage";
            this.RegisterTabPage.Size = new System.Drawing.Size(512, 328);
            this.RegisterTabPage.TabIndex = 8;
            this.RegisterTabPage.Text = "Register 1-10";
            // 
            // Register1To10Control
            // 
            this.Register1To10Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Register1To10Control.Location = new System.Drawing.Point(0, 0);
            this.Register1To10Control.Margin = new System.Windows.Forms.Padding(0);
            this.Register1To10Control.Name = "Register1To10Control";
            this.Register1To10Control.Size = new System.Drawing.Size(512, 328);
            this.Register1To10Control.TabIndex = 0;
            this.Register1To10Control.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            // 
            // FanucRobotPollTimersControl
            // 
            this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.FanucRobotPollTimersControl, 3);
            this.FanucRobotPollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FanucRobotPollTimersControl.Location = new System.Drawing.Point(0, 46);
            this.FanucRobotPollTimersControl.Margin = new System.Windows.Forms.Padding(0);
            this.FanucRobotPollTimersControl.Name = "FanucRobotPollTimersControl";
            this.FanucRobotPollTimersControl.Size = new System.Drawing.Size(317, 50);
            this.FanucRobotPollTimersControl.TabIndex = 6;
            this.FanucRobotPollTimersControl.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            // 
            // FanucRobotConnectionMachineStatusControl
            // 
            this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.FanucRobotConnectionMachineStatusControl, 4);
            this.FanucRobotConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.FanucRobotConnectionMachineStatusControl.Location = new System.Drawing.Point(0, 116);
            this.FanucRobotConnectionMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
            this.FanucRobotConnectionMachineStatusControl.Name = "FanucRobotConnectionMachineStatusControl";
            this.FanucRobotConnectionMachineStatusControl.ShowErrorResponse = false;
            this.FanucRobotConnectionMachineStatusControl.ShowUnavailable = false;
            this.FanucRobotConnectionMachineStatusControl.Size = new System.Drawing.Size(512, 75);
            this.FanucRobotConnectionMachineStatusControl.TabIndex = 4;
            this.FanucRobotConnectionMachineStatusControl.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            // 
            // RobotHostTextBox
            // 
            this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.RobotHostTextBox, 3);
            this.RobotHostTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.RobotHostTextBox.Location = new System.Drawing.Point(128, 23);
            this.RobotHostTextBox.Name = "RobotHostTextBox";
            this.RobotHostTextBox.Size = new System.Drawing.Size(381, 20);
            this.RobotHostTextBox.TabIndex = 1;
            this.RobotHostTextBox.TextChanged += new System.EventHandler(this.AnyTextBox_TextChanged);
            // 
            // label1
            // 
            this.label1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label1.Location = new System.Drawing.Point(3, 20);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(119, 26);
            this.label1.TabIndex = 0;
            this.label1.Text = "Robot IP Address";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // MachineConnectionTableLayoutPanel
            // 
            this.MachineConnectionTableLayoutPanel.BackColor = System.Drawing.SystemColors.Control;
            this.MachineConnectionTableLayoutPanel.ColumnCount = 4;
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.label1, 0, 1);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.RobotHostTextBox, 1, 1);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.FanucRobotConnectionMachineStatusControl, 0, 4);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.FanucRobotPollTimersControl, 0, 2);
            this.MachineConnectionTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineConnectionTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.MachineConnectionTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.MachineConnectionTableLayoutPanel.Name = "MachineConnectionTableLayoutPanel";
            this.MachineConnectionTableLayoutPanel.RowCount = 7;
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.MachineConnectionTableLayoutPanel.Size = new System.Drawing.Size(512, 328);
            this.MachineConnectionTableLayoutPanel.TabIndex = 0;
            // 
            // FanucRobotConfigControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.AutoScrollMinSize = new System.Drawing.Size(500, 354);
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.Controls.Add(this.ConfigTabControl);
            this.Margin = new System.Windows.Forms.Padding(0);
            this.Name = "FanucRobotConfigControl";
            this.Size = new System.Drawing.Size(520, 354);
            this.ConfigTabControl.ResumeLayout(false);
            this.MachineConnectionTabPage.ResumeLayout(false);
            this.MachineStatusTabPage.ResumeLayout(false);
            this.Counters.ResumeLayout(false);
            this.DigitalIOTabPage1To10.ResumeLayout(false);
            this.DigitalIOTabPage11To20.ResumeLayout(false);
            this.DigitalIOTabPage21To30.ResumeLayout(false);
            this.DigitalIOTabPage31To40.ResumeLayout(false);
            this.DigitalIOTabPage41To50.ResumeLayout(false);
            this.RegisterTabPage.ResumeLayout(false);
            this.MachineConnectionTableLayoutPanel.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TabControl ConfigTabControl;
        private System.Windows.Forms.TabPage MachineConnectionTabPage;
        private System.Windows.Forms.TabPage DigitalIOTabPage1To10;
        private Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl FanucRobotDigitalIO1To10Control;
        private System.Windows.Forms.TabPage MachineStatusTabPage;
        private Predator.CNCService.Plugins.Standard_GUI.MachineStatusControl FanucRobotMachineStatusControl;
        private System.Windows.Forms.TabPage DigitalIOTabPage11To20;
        private Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl FanucRobotDigitalIO11To20Control;
        private System.Windows.Forms.TabPage DigitalIOTabPage21To30;
        private Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl FanucRobotDigitalIO21To30Control;
        private System.Windows.Forms.TabPage DigitalIOTabPage31To40;
        private System.Windows.Forms.TabPage DigitalIOTabPage41To50;
        private Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl FanucRobotDigitalIO31To40Control;
        private Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl FanucRobotDigitalIO41To50Control;
        private System.Windows.Forms.TabPage Counters;
        private Predator.CNCService.Plugins.Standard_GUI.CountersControl FocasRobotCountersPageControl;
        private System.Windows.Forms.TabPage RegisterTabPage;
        private RegisterControl Register1To10Control;
        private System.Windows.Forms.TableLayoutPanel MachineConnectionTableLayoutPanel;
        private System.Windows.Forms.Label label1;
        private Predator.GUI.PingAddressBox RobotHostTextBox;
        private Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl FanucRobotConnectionMachineStatusControl;
        private Predator.CNCService.Plugins.Standard_GUI.PollTimersControl FanucRobotPollTimersControl;
    }
}
