using Predator.CNCService.Plugins.Standard_GUI;
namespace TextFileComponent.GUIComponents
{
    partial class TextFileConfigControl
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private System.Windows.Forms.TabPage Tag1To10TabPage;
        private System.Windows.Forms.TabPage MachineConnectionTabPage;
        private System.Windows.Forms.TableLayoutPanel TextFileTableLayoutPanel;
        private System.Windows.Forms.Label DeviceURLPathLabel;
        private ConnectionMachineStatusControl TextFileConnectionMachineStatusControl;
        private Predator.GUI.PingAddressBox MachineURLTextBox;
        private System.Windows.Forms.TabControl TextFileTabControl;
        private System.Windows.Forms.TabPage ThresholdTag1To10TabPage;
        private System.Windows.Forms.CheckBox ReadFromEndCheckBox;
        private PollTimersControl TextFilePollTimersControl;
        private RegexTagControl Regex1To10TagControl;
        private System.Windows.Forms.TabPage Tag11To20TabPage;
        private RegexTagControl Regex11To20TagControl;
        private System.Windows.Forms.TabPage Tag21To30TabPage;
        private RegexTagControl Regex21To30TagControl;
        private System.Windows.Forms.TabPage Tag31To40TabPage;
        private RegexTagControl Regex31To40TagControl;
        private System.Windows.Forms.TabPage Tag41To50TabPage;
        private RegexTagControl Regex41To50TagControl;
        private RegexThresholdTagControl Regex1To10ThresholdTagControl;
        private System.Windows.Forms.TabPage ThresholdTag11To20TabPage;
        private RegexThresholdTagControl Regex11To20ThresholdTagControl;
        private System.Windows.Forms.TabPage ThresholdTag21To30TabPage;
        private RegexThresholdTagControl Regex21To30ThresholdTagControl;
        private System.Windows.Forms.TabPage ThresholdTag31To40TabPage;
        private RegexThresholdTagControl Regex31To40ThresholdTagControl;
        private System.Windows.Forms.TabPage ThresholdTag41To50TabPage;
        private RegexThresholdTagControl Regex41To50ThresholdTagControl;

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
            this.Tag1To10TabPage = new System.Windows.Forms.TabPage();
            this.Regex1To10TagControl = new TextFileComponent.GUIComponents.RegexTagControl();

            this.MachineConnectionTabPage = new System.Windows.Forms.TabPage();
            this.TextFileTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.DeviceURLPathLabel = new System.Windows.Forms.Label();
            this.TextFileConnectionMachineStatusControl = new ConnectionMachineStatusControl();
            this.MachineURLTextBox = new Predator.GUI.PingAddressBox();
            this.ReadFromEndCheckBox = new System.Windows.Forms.CheckBox();
            this.TextFilePollTimersControl = new PollTimersControl();
            this.TextFileTabControl = new System.Windows.Forms.TabControl();
            this.Tag11To20TabPage = new System.Windows.Forms.TabPage();
            this.Regex11To20TagControl = new TextFileComponent.GUIComponents.RegexTagControl();
            this.Tag21To30TabPage = new System.Windows.Forms.TabPage();
            this.Regex21To30TagControl = new TextFileComponent.GUIComponents.RegexTagControl();
            this.Tag31To40TabPage = new System.Windows.Forms.TabPage();
            this.Regex31To40TagControl = new TextFileComponent.GUIComponents.RegexTagControl();
            this.Tag41To50TabPage = new System.Windows.Forms.TabPage();
            this.Regex41To50TagControl = new TextFileComponent.GUIComponents.RegexTagControl();
            this.ThresholdTag1To10TabPage = new System.Windows.Forms.TabPage();
            this.Regex1To10ThresholdTagControl = new TextFileComponent.GUIComponents.RegexThresholdTagControl();
            this.ThresholdTag11To20TabPage = new System.Windows.Forms.TabPage();
            this.Regex11To20ThresholdTagControl = new TextFileComponent.GUIComponents.RegexThresholdTagControl();
            this.ThresholdTag21To30TabPage = new System.Windows.Forms.TabPage();
            this.Regex21To30ThresholdTagControl = new TextFileComponent.GUIComponents.RegexThresholdTagControl();
            this.ThresholdTag31To40TabPage = new System.Windows.Forms.TabPage();
            this.Regex31To40ThresholdTagControl = new TextFileComponent.GUIComponents.RegexThresholdTagControl();
            this.ThresholdTag41To50TabPage = new System.Windows.Forms.TabPage();
            this.Regex41To50ThresholdTagControl = new TextFileComponent.GUIComponents.RegexThresholdTagControl();
            this.Tag1To10TabPage.SuspendLayout();
            this.MachineConnectionTabPage.SuspendLayout();
            this.TextFileTableLayoutPanel.SuspendLayout();
            this.TextFileTabControl.SuspendLayout();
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
            // Tag1To10TabPage
            // 
            this.Tag1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag1To10TabPage.Controls.Add(this.Regex1To10TagControl);
            this.Tag1To10TabPage.Location = new System.Drawing.Point(8, 39);
            this.Tag1To10TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag1To10TabPage.Name = "Tag1To10TabPage";
            this.Tag1To10TabPage.Size = new System.Drawing.Size(1036, 934);
            this.Tag1To10TabPage.TabIndex = 1;
            this.Tag1To10TabPage.Text = "Tag 1 - 10";
            // 
            // Regex1To10TagControl
            // 
            this.Regex1To10TagControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Regex1To10TagControl.Location = new System.Drawing.Point(0, 0);
            this.Regex1To10TagControl.Margin = new System.Windows.Forms.Padding(0);
            this.Regex1To10TagControl.Name = "Regex1To10TagControl";
            this.Regex1To10TagControl.RowLabels.AddRange(new string[] {
            "Regex 1",
            "Regex 2",
            "Regex 3",
            "Regex 4",
            "Regex 5",
            "Regex 6",
            "Regex 7",
            "Regex 8",
            "Regex 9",
            "Regex 10"});
            this.Regex1To10TagControl.Size = new System.Drawing.Size(1036, 934);
            this.Regex1To10TagControl.TabIndex = 0;
            this.Regex1To10TagControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // MachineConnectionTabPage
            // 
            this.MachineConnectionTabPage.Controls.Add(this.TextFileTableLayoutPanel);
            this.MachineConnectionTabPage.Location = new System.Drawing.Point(8, 39);
            this.MachineConnectionTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MachineConnectionTabPage.Name = "MachineConnectionTabPage";
            this.MachineConnectionTabPage.Size = new System.Drawing.Size(1036, 934);
            this.MachineConnectionTabPage.TabIndex = 0;
            this.MachineConnectionTabPage.Text = "Connection";
            this.MachineConnectionTabPage.UseVisualStyleBackColor = true;
            // 
            // TextFileTableLayoutPanel
            // 
            this.TextFileTableLayoutPanel.BackColor = System.Drawing.SystemColors.Control;
            this.TextFileTableLayoutPanel.ColumnCount = 5;
            this.TextFileTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250F));
            this.TextFileTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.TextFileTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.TextFileTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.TextFileTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.TextFileTableLayoutPanel.Controls.Add(this.DeviceURLPathLabel, 0, 1);
            this.TextFileTableLayoutPanel.Controls.Add(this.TextFileConnectionMachineStatusControl, 0, 5);
            this.TextFileTableLayoutPanel.Controls.Add(this.MachineURLTextBox, 1, 1);
            this.TextFileTableLayoutPanel.Controls.Add(this.ReadFromEndCheckBox, 3, 2);
            this.TextFileTableLayoutPanel.Controls.Add(this.TextFilePollTimersControl, 0, 2);
            this.TextFileTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TextFileTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.TextFileTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.TextFileTableLayoutPanel.Name = "TextFileTableLayoutPanel";
            this.TextFileTableLayoutPanel.RowCount = 7;
            this.TextFileTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
            this.TextFileTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TextFileTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TextFileTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
            this.TextFileTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
            this.TextFileTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TextFileTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
            this.TextFileTableLayoutPanel.Size = new System.Drawing.Size(1036, 934);
            this.TextFileTableLayoutPanel.TabIndex = 0;
            // 
            // DeviceURLPathLabel
            // 
            this.DeviceURLPathLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.DeviceURLPathLabel.Location = new System.Drawing.Point(6, 38);
            this.DeviceURLPathLabel.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.DeviceURLPathLabel.Name = "DeviceURLPathLabel";
            this.DeviceURLPathLabel.Size = new System.Drawing.Size(238, 50);
            this.DeviceURLPathLabel.TabIndex = 0;
            this.DeviceURLPathLabel.Text = "Device URL/Path";
            this.DeviceURLPathLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // TextFileConnectionMachineStatusControl
            // 
            this.TextFileTableLayoutPanel.SetColumnSpan(this.TextFileConnectionMachineStatusControl, 5);
            this.TextFileConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TextFileConnectionMachineStatusControl.Location = new System.Drawing.Point(0, 232);
            this.TextFileConnectionMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
            this.TextFileConnectionMachineStatusControl.Name = "TextFileConnectionMachineStatusControl";
            this.TextFileConnectionMachineStatusControl.ShowUnavailable = false;
            this.TextFileConnectionMachineStatusControl.Size = new System.Drawing.Size(1036, 754);
            this.TextFileConnectionMachineStatusControl.TabIndex = 4;
            this.TextFileConnectionMachineStatusControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // MachineURLTextBox
            // 
            this.MachineURLTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.MachineURLTextBox.DoPing = false;
            this.MachineURLTextBox.HighlightTexts.AddRange(new string[] {
            "\\LongYear",
            "\\ShortYear",
            "\\LongDay",
            "\\ShortNamedDay",
            "\\LongNamedDay",
            "\\ShortDay",
            "\\LongMonth",
            "\\ShortNamedMonth",
            "\\LongNamedMonth",
            "\\ShortMonth",
            "\\12Hour",
            "\\24Hour",
            "\\Minute",
            "\\Second"});
            this.TextFileTableLayoutPanel.SetColumnSpan(this.MachineURLTextBox, 4);
            this.MachineURLTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineURLTextBox.Location = new System.Drawing.Point(256, 44);
            this.MachineURLTextBox.Margin = new System.Windows.Forms.Padding(6, 6, 6, 6);
            this.MachineURLTextBox.Multiline = false;
            this.MachineURLTextBox.Name = "MachineURLTextBox";
            this.MachineURLTextBox.Size = new System.Drawing.Size(774, 38);
            this.MachineURLTextBox.TabIndex = 1;
            this.MachineURLTextBox.DoneTyping += new Predator.GUI.PingAddressBox.DoneTypingEventHandler(this.MachineURLTextBox_DoneTyping);
            this.MachineURLTextBox.TextChanged += new System.EventHandler(this.MachineURLTextBox_TextChanged);
            this.MachineURLTextBox.TextChanged += new System.EventHandler(this.AnyTextBox_TextChanged);
            // 
            // ReadFromEndCheckBox
            // 
            this.ReadFromEndCheckBox.AutoSize = true;
            this.ReadFromEndCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.TextFileTableLayoutPanel.SetColumnSpan(this.ReadFromEndCheckBox, 2);
            this.ReadFromEndCheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ReadFromEndCheckBox.Location = new System.Drawing.Point(648, 94);
            this.ReadFromEndCheckBox.Margin = new System.Windows.Forms.Padding(6, 6, 6, 6);
            this.ReadFromEndCheckBox.Name = "ReadFromEndCheckBox";
            this.ReadFromEndCheckBox.Size = new System.Drawing.Size(382, 56);
            this.ReadFromEndCheckBox.TabIndex = 6;
            this.ReadFromEndCheckBox.Text = "Read from file end on start";
            this.ReadFromEndCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.ReadFromEndCheckBox.UseVisualStyleBackColor = true;
            this.ReadFromEndCheckBox.CheckedChanged += new System.EventHandler(this.AnyEnableCheckBox_CheckedChanged);
            // 
            // TextFilePollTimersControl
            // 
            this.TextFileTableLayoutPanel.SetColumnSpan(this.TextFilePollTimersControl, 3);
            this.TextFilePollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TextFilePollTimersControl.Location = new System.Drawing.Point(0, 88);
            this.TextFilePollTimersControl.Margin = new System.Windows.Forms.Padding(0);
            this.TextFilePollTimersControl.Name = "TextFilePollTimersControl";
            this.TextFileTableLayoutPanel.SetRowSpan(this.TextFilePollTimersControl, 2);
            this.TextFilePollTimersControl.Size = new System.Drawing.Size(642, 106);
            this.TextFilePollTimersControl.TabIndex = 7;
            this.TextFilePollTimersControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // TextFileTabControl
            // 
            this.TextFileTabControl.Controls.Add(this.MachineConnectionTabPage);
            this.TextFileTabControl.Controls.Add(this.Tag1To10TabPage);
            this.TextFileTabControl.Controls.Add(this.Tag11To20TabPage);
            this.TextFileTabControl.Controls.Add(this.Tag21To30TabPage);
            this.TextFileTabControl.Controls.Add(this.Tag31To40TabPage);
            this.TextFileTabControl.Controls.Add(this.Tag41To50TabPage);
            this.TextFileTabControl.Controls.Add(this.ThresholdTag1To10TabPage);
            this.TextFileTabControl.Controls.Add(this.ThresholdTag11To20TabPage);
            this.TextFileTabControl.Controls.Add(this.ThresholdTag21To30TabPage);
            this.TextFileTabControl.Controls.Add(this.ThresholdTag31To40TabPage);
            this.TextFileTabControl.Controls.Add(this.ThresholdTag41To50TabPage);
            this.TextFileTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TextFileTabControl.Location = new System.Drawing.Point(0, 0);
            this.TextFileTabControl.Margin = new System.Windows.Forms.Padding(0);
            this.TextFileTabControl.Name = "TextFileTabControl";
            this.TextFileTabControl.SelectedIndex = 0;
            this.TextFileTabControl.Size = new System.Drawing.Size(1052, 981);
            this.TextFileTabControl.TabIndex = 0;
            // 
            // Tag11To20TabPage
            // 
            this.Tag11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag11To20TabPage.Controls.Add(this.Regex11To20TagControl);
            this.Tag11To20TabPage.Location = new System.Drawing.Point(8, 39);
            this.Tag11To20TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag11To20TabPage.Name = "Tag11To20TabPage";
            this.Tag11To20TabPage.Size = new System.Drawing.Size(1036, 934);
            this.Tag11To20TabPage.TabIndex = 3;
            this.Tag11To20TabPage.Text = "Tag 11 - 20";
            // 
            // Regex11To20TagControl
            // 
            this.Regex11To20TagControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Regex11To20TagControl.Location = new System.Drawing.Point(0, 0);
            this.Regex11To20TagControl.Margin = new System.Windows.Forms.Padding(0);
            this.Regex11To20TagControl.Name = "Regex11To20TagControl";
            this.Regex11To20TagControl.RowLabels.AddRange(new string[] {
            "Regex 11",
            "Regex 12",
            "Regex 13",
            "Regex 14",
            "Regex 15",
            "Regex 16",
            "Regex 17",
            "Regex 18",
            "Regex 19",
            "Regex 20"});
            this.Regex11To20TagControl.Size = new System.Drawing.Size(1036, 934);
            this.Regex11To20TagControl.TabIndex = 0;
            this.Regex11To20TagControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // Tag21To30TabPage
            // 
            this.Tag21To30TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag21To30TabPage.Controls.Add(this.Regex21To30TagControl);
            this.Tag21To30TabPage.Location = new System.Drawing.Point(8, 39);
            this.Tag21To30TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag21To30TabPage.Name = "Tag21To30TabPage";
            this.Tag21To30TabPage.Size = new System.Drawing.Size(1036, 934);
            this.Tag21To30TabPage.TabIndex = 4;
            this.Tag21To30TabPage.Text = "Tag 21 - 30";
            // 
            // Regex21To30TagControl
            // 
            this.Regex21To30TagControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Regex21To30TagControl.Location = new System.Drawing.Point(0, 0);
            this.Regex21To30TagControl.Margin = new System.Windows.Forms.Padding(0);
            this.Regex21To30TagControl.Name = "Regex21To30TagControl";
            this.Regex21To30TagControl.RowLabels.AddRange(new string[] {
            "Regex 21",
            "Regex 22",
            "Regex 23",
            "Regex 24",
            "Regex 25",
            "Regex 26",
            "Regex 27",
            "Regex 28",
            "Regex 29",
            "Regex 30"});
            this.Regex21To30TagControl.Size = new System.Drawing.Size(1036, 934);
            this.Regex21To30TagControl.TabIndex = 0;
            this.Regex21To30TagControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // Tag31To40TabPage
            // 
            this.Tag31To40TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag31To40TabPage.Controls.Add(this.Regex31To40TagControl);
            this.Tag31To40TabPage.Location = new System.Drawing.Point(8, 39);
            this.Tag31To40TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag31To40TabPage.Name = "Tag31To40TabPage";
            this.Tag31To40TabPage.Size = new System.Drawing.Size(1036, 934);
            this.Tag31To40TabPage.TabIndex = 5;
            this.Tag31To40TabPage.Text = "Tag 31 - 40";
            // 
            // Regex31To40TagControl
            // 
            this.Regex31To40TagControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Regex31To40TagControl.Location = new System.Drawing.Point(0, 0);
            this.Regex31To40TagControl.Margin = new System.Windows.Forms.Padding(0);
            this.Regex31To40TagControl.Name = "Regex31To40TagControl";
            this.Regex31To40TagControl.RowLabels.AddRange(new string[] {
            "Regex 31",
            "Regex 32",
            "Regex 33",
            "Regex 34",
            "Regex 35",
            "Regex 36",
            "Regex 37",
            "Regex 38",
            "Regex 39",
            "Regex 40"});
            this.Regex31To40TagControl.Size = new System.Drawing.Size(1036, 934);
            this.Regex31To40TagControl.TabIndex = 0;
            this.Regex31To40TagControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // Tag41To50TabPage
            // 
            this.Tag41To50TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag41To50TabPage.Controls.Add(this.Regex41To50TagControl);
            this.Tag41To50TabPage.Location = new System.Drawing.Point(8, 39);
            this.Tag41To50TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag41To50TabPage.Name = "Tag41To50TabPage";
            this.Tag41To50TabPage.Size = new System.Drawing.Size(1036, 934);
            this.Tag41To50TabPage.TabIndex = 6;
            this.Tag41To50TabPage.Text = "Tag 41 - 50";
            // 
            // Regex41To50TagControl
            // 
            this.Regex41To50TagControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Regex41To50TagControl.Location = new System.Drawing.Point(0, 0);
            this.Regex41To50TagControl.Margin = new System.Windows.Forms.Padding(0);
            this.Regex41To50TagControl.Name = "Regex41To50TagControl";
            this.Regex41To50TagControl.RowLabels.AddRange(new string[] {
            "Regex 41",
            "Regex 42",
            "Regex 43",
            "Regex 44",
            "Regex 45",
            "Regex 46",
            "Regex 47",
            "Regex 48",
            "Regex 49",
            "Regex 50"});
            this.Regex41To50TagControl.Size = new System.Drawing.Size(1036, 934);
            this.Regex41To50TagControl.TabIndex = 0;
            this.Regex41To50TagControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // ThresholdTag1To10TabPage
            // 
            this.ThresholdTag1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdTag1To10TabPage.Controls.Add(this.Regex1To10ThresholdTagControl);
            this.ThresholdTag1To10TabPage.Location = new System.Drawing.Point(8, 39);
            this.ThresholdTag1To10TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdTag1To10TabPage.Name = "ThresholdTag1To10TabPage";
            this.ThresholdTag1To10TabPage.Size = new System.Drawing.Size(1036, 934);
            this.ThresholdTag1To10TabPage.TabIndex = 2;
            this.ThresholdTag1To10TabPage.Text = "Threshold Tag 1 - 10";
            // 
            // Regex1To10ThresholdTagControl
            // 
            this.Regex1To10ThresholdTagControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Regex1To10ThresholdTagControl.Location = new System.Drawing.Point(0, 0);
            this.Regex1To10ThresholdTagControl.Margin = new System.Windows.Forms.Padding(0);
            this.Regex1To10ThresholdTagControl.Name = "Regex1To10ThresholdTagControl";
            this.Regex1To10ThresholdTagControl.RowLabels.AddRange(new string[] {
            "Regex 1",
            "Regex 2",
            "Regex 3",
            "Regex 4",
            "Regex 5",
            "Regex 6",
            "Regex 7",
            "Regex 8",
            "Regex 9",
            "Regex 10"});
            this.Regex1To10ThresholdTagControl.Size = new System.Drawing.Size(1036, 934);
            this.Regex1To10ThresholdTagControl.TabIndex = 0;
            // 
            // ThresholdTag11To20TabPage
            // 
            this.ThresholdTag11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdTag11To20TabPage.Controls.Add(this.Regex11To20ThresholdTagControl);
            this.ThresholdTag11To20TabPage.Location = new System.Drawing.Point(8, 39);
            this.ThresholdTag11To20TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdTag11To20TabPage.Name = "ThresholdTag11To20TabPage";
            this.ThresholdTag11To20TabPage.Size = new System.Drawing.Size(1036, 934);
            this.ThresholdTag11To20TabPage.TabIndex = 7;
            this.ThresholdTag11To20TabPage.Text = "Threshold Tag 11 - 20";
            // 
            // Regex11To20ThresholdTagControl
            // 
            this.Regex11To20ThresholdTagControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Regex11To20ThresholdTagControl.Location = new System.Drawing.Point(0, 0);
            this.Regex11To20ThresholdTagControl.Margin = new System.Windows.Forms.Padding(0);
            this.Regex11To20ThresholdTagControl.Name = "Regex11To20ThresholdTagControl";
            this.Regex11To20ThresholdTagControl.Size = new System.Drawing.Size(1036, 934);
            this.Regex11To20ThresholdTagControl.TabIndex = 1;
            // 
            // ThresholdTag21To30TabPage
            // 
            this.ThresholdTag21To30TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdTag21To30TabPage.Controls.Add(this.Regex21To30ThresholdTagControl);
            this.ThresholdTag21To30TabPage.Location = new System.Drawing.Point(8, 39);
            this.ThresholdTag21To30TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdTag21To30TabPage.Name = "ThresholdTag21To30TabPage";
            this.ThresholdTag21To30TabPage.Size = new System.Drawing.Size(1036, 934);
            this.ThresholdTag21To30TabPage.TabIndex = 8;
            this.ThresholdTag21To30TabPage.Text = "Threshold Tag 21 - 30";
            // 
            // Regex21To30ThresholdTagControl
            // 
            this.Regex21To30ThresholdTagControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Regex21To30ThresholdTagControl.Location = new System.Drawing.Point(0, 0);
            this.Regex21To30ThresholdTagControl.Margin = new System.Windows.Forms.Padding(0);
            this.Regex21To30ThresholdTagControl.Name = "Regex21To30ThresholdTagControl";
            this.Regex21To30ThresholdTagControl.RowLabels.AddRange(new string[] {
            "Regex 21",
            "Regex 22",
            "Regex 23",
            "Regex 24",
            "Regex 25",
            "Regex 26",
            "Regex 27",
            "Regex 28",
            "Regex 29",
            "Regex 30"});
            this.Regex21To30ThresholdTagControl.Size = new System.Drawing.Size(1036, 934);
            this.Regex21To30ThresholdTagControl.TabIndex = 1;
            // 
            // ThresholdTag31To40TabPage
            // 
            this.ThresholdTag31To40TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdTag31To40TabPage.Controls.Add(this.Regex31To40ThresholdTagControl);
            this.ThresholdTag31To40TabPage.Location = new System.Drawing.Point(8, 39);
            this.ThresholdTag31To40TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdTag31To40TabPage.Name = "ThresholdTag31To40TabPage";
            this.ThresholdTag31To40TabPage.Size = new System.Drawing.Size(1036, 934);
            this.ThresholdTag31To40TabPage.TabIndex = 9;
            this.ThresholdTag31To40TabPage.Text = "Threshold Tag 31 - 40";
            // 
            // Regex31To40ThresholdTagControl
            // 
            this.Regex31To40ThresholdTagControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Regex31To40ThresholdTagControl.Location = new System.Drawing.Point(0, 0);
            this.Regex31To40ThresholdTagControl.Margin = new System.Windows.Forms.Padding(0);
            this.Regex31To40ThresholdTagControl.Name = "Regex31To40ThresholdTagControl";
            this.Regex31To40ThresholdTagControl.RowLabels.AddRange(new string[] {
            "Regex 31",
            "Regex 32",
            "Regex 33",
            "Regex 34",
            "Regex 35",
            "Regex 36",
            "Regex 37",
            "Regex 38",
            "Regex 39",
            "Regex 40"});
            this.Regex31To40ThresholdTagControl.Size = new System.Drawing.Size(1036, 934);
            this.Regex31To40ThresholdTagControl.TabIndex = 1;
            // 
            // ThresholdTag41To50TabPage
            // 
            this.ThresholdTag41To50TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdTag41To50TabPage.Controls.Add(this.Regex41To50ThresholdTagControl);
            this.ThresholdTag41To50TabPage.Location = new System.Drawing.Point(8, 39);
            this.ThresholdTag41To50TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdTag41To50TabPage.Name = "ThresholdTag41To50TabPage";
            this.ThresholdTag41To50TabPage.Size = new System.Drawing.Size(1036, 934);
            this.ThresholdTag41To50TabPage.TabIndex = 10;
            this.ThresholdTag41To50TabPage.Text = "Threshold Tag 41 - 50";
            // 
            // Regex41To50ThresholdTagControl
            // 
            this.Regex41To50ThresholdTagControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Regex41To50ThresholdTagControl.Location = new System.Drawing.Point(0, 0);
            this.Regex41To50ThresholdTagControl.Margin = new System.Windows.Forms.Padding(0);
            this.Regex41To50ThresholdTagControl.Name = "Regex41To50ThresholdTagControl";
            this.Regex41To50ThresholdTagControl.RowLabels.AddRange(new string[] {
            "Regex 41",
            "Regex 42",
            "Regex 43",
            "Regex 44",
            "Regex 45",
            "Regex 46",
            "Regex 47",
            "Regex 48",
            "Regex 49",
            "Regex 50"});
            this.Regex41To50ThresholdTagControl.Size = new System.Drawing.Size(1036, 934);
            this.Regex41To50ThresholdTagControl.TabIndex = 1;
            // 
            // TextFileConfigControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(12F, 25F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.AutoScrollMinSize = new System.Drawing.Size(500, 510);
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.Controls.Add(this.TextFileTabControl);
            this.Margin = new System.Windows.Forms.Padding(0);
            this.Name = "TextFileConfigControl";
            this.Size = new System.Drawing.Size(1052, 981);
            this.Tag1To10TabPage.ResumeLayout(false);
            this.MachineConnectionTabPage.ResumeLayout(false);
            this.TextFileTableLayoutPanel.ResumeLayout(false);
            this.TextFileTableLayoutPanel.PerformLayout();
            this.TextFileTabControl.ResumeLayout(false);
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

    }
}
