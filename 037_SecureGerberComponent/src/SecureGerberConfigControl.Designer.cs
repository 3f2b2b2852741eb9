namespace SecureGerberComponent
{
    partial class SecureGerberConfigControl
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
			this.ConfigurationTabControl = new System.Windows.Forms.TabControl();
			this.MachineConnectionTabPage = new System.Windows.Forms.TabPage();
			this.MachineConnectionTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
			this.AddressLabel = new System.Windows.Forms.Label();
			this.m_ConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl();
			this.IPAddressTextBox = new Predator.GUI.PingAddressBox();
			this.label3 = new System.Windows.Forms.Label();
			this.GerberTypeComboBox = new System.Windows.Forms.ComboBox();
			this.label4 = new System.Windows.Forms.Label();
			this.label5 = new System.Windows.Forms.Label();
			this.UserNameTextBox = new System.Windows.Forms.TextBox();
			this.PasswordTextBox = new System.Windows.Forms.TextBox();
			this.label6 = new System.Windows.Forms.Label();
			this.InstanceTextBox = new System.Windows.Forms.TextBox();
			this.MachineStatusTabPage = new System.Windows.Forms.TabPage();
			this.MachineStatusTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
			this.m_MachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.MachineStatusControl();
			this.CountersTabPage = new System.Windows.Forms.TabPage();
			this.m_CountersControl = new Predator.CNCService.Plugins.Standard_GUI.CountersControl();
			this.SecureGerberPollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl();
			this.ConfigurationTabControl.SuspendLayout();
			this.MachineConnectionTabPage.SuspendLayout();
			this.MachineConnectionTableLayoutPanel.SuspendLayout();
			this.MachineStatusTabPage.SuspendLayout();
			this.MachineStatusTableLayoutPanel.SuspendLayout();
			this.CountersTabPage.SuspendLayout();
			this.SuspendLayout();
			// 
			// ConfigurationTabControl
			// 
			this.ConfigurationTabControl.Controls.Add(this.MachineConnectionTabPage);
			this.ConfigurationTabControl.Controls.Add(this.MachineStatusTabPage);
			this.ConfigurationTabControl.Controls.Add(this.CountersTabPage);
			this.ConfigurationTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ConfigurationTabControl.Location = new System.Drawing.Point(0, 0);
			this.ConfigurationTabControl.Margin = new System.Windows.Forms.Padding(0);
			this.ConfigurationTabControl.Name = "ConfigurationTabControl";
			this.ConfigurationTabControl.SelectedIndex = 0;
			this.ConfigurationTabControl.Size = new System.Drawing.Size(596, 510);
			this.ConfigurationTabControl.TabIndex = 0;
			// 
			// MachineConnectionTabPage
			// 
			this.MachineConnectionTabPage.BackColor = System.Drawing.SystemColors.Control;
			this.MachineConnectionTabPage.Controls.Add(this.MachineConnectionTableLayoutPanel);
			this.MachineConnectionTabPage.Location = new System.Drawing.Point(4, 22);
			this.MachineConnectionTabPage.Margin = new System.Windows.Forms.Padding(0);
			this.MachineConnectionTabPage.Name = "MachineConnectionTabPage";
			this.MachineConnectionTabPage.Size = new System.Drawing.Size(588, 484);
			this.MachineConnectionTabPage.TabIndex = 0;
			this.MachineConnectionTabPage.Text = "Connection";
			// 
			// MachineConnectionTableLayoutPanel
			// 
			this.MachineConnectionTableLayoutPanel.BackColor = System.Drawing.SystemColors.Control;
			this.MachineConnectionTableLayoutPanel.ColumnCount = 5;
			this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125F));
			this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.08368F));
			this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 21.01949F));
			this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 28.82094F));
			this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.08368F));
			this.MachineConnectionTableLayoutPanel.Controls.Add(this.AddressLabel, 0, 1);
			this.MachineConnectionTableLayoutPanel.Controls.Add(this.m_ConnectionMachineStatusControl, 0, 7);
			this.MachineConnectionTableLayoutPanel.Controls.Add(this.IPAddressTextBox, 1, 1);
			this.MachineConnectionTableLayoutPanel.Controls.Add(this.label3, 3, 4);
			this.MachineConnectionTableLayoutPanel.Controls.Add(this.GerberTypeComboBox, 4, 4);
			this.MachineConnectionTableLayoutPanel.Controls.Add(this.label4, 0, 3);
			this.MachineConnectionTableLayoutPanel.Controls.Add(this.label5, 2, 3);
			this.MachineConnectionTableLayoutPanel.Controls.Add(this.UserNameTextBox, 1, 3);
			this.MachineConnectionTableLayoutPanel.Controls.Add(this.PasswordTextBox, 3, 3);
			this.MachineConnectionTableLayoutPanel.Controls.Add(this.label6, 0, 2);
			this.MachineConnectionTableLayoutPanel.Controls.Add(this.InstanceTextBox, 1, 2);
			this.MachineConnectionTableLayoutPanel.Controls.Add(this.SecureGerberPollTimersControl, 0, 4);
			this.MachineConnectionTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
			this.MachineConnectionTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
			this.MachineConnectionTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
			this.MachineConnectionTableLayoutPanel.Name = "MachineConnectionTableLayoutPanel";
			this.MachineConnectionTableLayoutPanel.RowCount = 10;
			this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.MachineConnectionTableLayoutPanel.Size = new System.Drawing.Size(588, 484);
			this.MachineConnectionTableLayoutPanel.TabIndex = 1;
			// 
			// AddressLabel
			// 
			this.AddressLabel.AutoSize = true;
			this.AddressLabel.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AddressLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.AddressLabel.Location = new System.Drawing.Point(3, 23);
			this.AddressLabel.Margin = new System.Windows.Forms.Padding(3);
			this.AddressLabel.Name = "AddressLabel";
			this.AddressLabel.Size = new System.Drawing.Size(119, 20);
			this.AddressLabel.TabIndex = 0;
			this.AddressLabel.Text = "Gerber IP";
			this.AddressLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// m_ConnectionMachineStatusControl
			// 
			this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.m_ConnectionMachineStatusControl, 5);
			this.m_ConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.m_ConnectionMachineStatusControl.Location = new System.Drawing.Point(0, 167);
			this.m_ConnectionMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
			this.m_ConnectionMachineStatusControl.Name = "m_ConnectionMachineStatusControl";
			this.m_ConnectionMachineStatusControl.ShowUnavailable = false;
			this.m_ConnectionMachineStatusControl.Size = new System.Drawing.Size(588, 125);
			this.m_ConnectionMachineStatusControl.TabIndex = 11;
			this.m_ConnectionMachineStatusControl.SettingsChanged += new System.EventHandler(this.SettingsChangedUI_ValueChanged);
			// 
			// IPAddressTextBox
			// 
			this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.IPAddressTextBox, 4);
			this.IPAddressTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.IPAddressTextBox.Location = new System.Drawing.Point(128, 23);
			this.IPAddressTextBox.Name = "IPAddressTextBox";
			this.IPAddressTextBox.Size = new System.Drawing.Size(457, 20);
			this.IPAddressTextBox.TabIndex = 12;
			this.IPAddressTextBox.TextChanged += new System.EventHandler(this.SettingsChangedUI_ValueChanged);
			this.IPAddressTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.SettingsChangedUI_KeyPress);
			// 
			// label3
			// 
			this.label3.AutoSize = true;
			this.label3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label3.Location = new System.Drawing.Point(341, 98);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(127, 29);
			this.label3.TabIndex = 18;
			this.label3.Text = "Gerber Type";
			this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// GerberTypeComboBox
			// 
			this.GerberTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.GerberTypeComboBox.FormattingEnabled = true;
			this.GerberTypeComboBox.Items.AddRange(new object[] {
            "Paragon",
            "C200MT"});
			this.GerberTypeComboBox.Location = new System.Drawing.Point(474, 101);
			this.GerberTypeComboBox.Name = "GerberTypeComboBox";
			this.GerberTypeComboBox.Size = new System.Drawing.Size(111, 21);
			this.GerberTypeComboBox.TabIndex = 19;
			this.GerberTypeComboBox.SelectionChangeCommitted += new System.EventHandler(this.GerberTypeComboBox_SelectionChangeCommitted);
			this.GerberTypeComboBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.SettingsChangedUI_KeyPress);
			// 
			// label4
			// 
			this.label4.AutoSize = true;
			this.label4.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label4.Location = new System.Drawing.Point(3, 72);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(119, 26);
			this.label4.TabIndex = 20;
			this.label4.Text = "Username";
			this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label5
			// 
			this.label5.AutoSize = true;
			this.label5.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label5.Location = new System.Drawing.Point(244, 72);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(91, 26);
			this.label5.TabIndex = 21;
			this.label5.Text = "Password";
			this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// UserNameTextBox
			// 
			this.UserNameTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.UserNameTextBox.Location = new System.Drawing.Point(128, 75);
			this.UserNameTextBox.Name = "UserNameTextBox";
			this.UserNameTextBox.Size = new System.Drawing.Size(110, 20);
			this.UserNameTextBox.TabIndex = 22;
			this.UserNameTextBox.TextChanged += new System.EventHandler(this.SettingsChangedUI_ValueChanged);
			this.UserNameTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.SettingsChangedUI_KeyPress);
			// 
			// PasswordTextBox
			// 
			this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.PasswordTextBox, 2);
			this.PasswordTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.PasswordTextBox.Location = new System.Drawing.Point(341, 75);
			this.PasswordTextBox.Name = "PasswordTextBox";
			this.PasswordTextBox.Size = new System.Drawing.Size(244, 20);
			this.PasswordTextBox.TabIndex = 23;
			this.PasswordTextBox.UseSystemPasswordChar = true;
			this.PasswordTextBox.TextChanged += new System.EventHandler(this.SettingsChangedUI_ValueChanged);
			this.PasswordTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.SettingsChangedUI_KeyPress);
			// 
			// label6
			// 
			this.label6.AutoSize = true;
			this.label6.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label6.Location = new System.Drawing.Point(3, 46);
			this.label6.Name = "label6";
			this.label6.Size = new System.Drawing.Size(119, 26);
			this.label6.TabIndex = 24;
			this.label6.Text = "Instance";
			this.label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// InstanceTextBox
			// 
			this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.InstanceTextBox, 4);
			this.InstanceTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.InstanceTextBox.Location = new System.Drawing.Point(128, 49);
			this.InstanceTextBox.Name = "InstanceTextBox";
			this.InstanceTextBox.Size = new System.Drawing.Size(457, 20);
			this.InstanceTextBox.TabIndex = 25;
			this.InstanceTextBox.TextChanged += new System.EventHandler(this.SettingsChangedUI_ValueChanged);
			this.InstanceTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.SettingsChangedUI_KeyPress);
			// 
			// MachineStatusTabPage
			// 
			this.MachineStatusTabPage.BackColor = System.Drawing.SystemColors.Control;
			this.MachineStatusTabPage.Controls.Add(this.MachineStatusTableLayoutPanel);
			this.MachineStatusTabPage.Location = new System.Drawing.Point(4, 22);
			this.MachineStatusTabPage.Margin = new System.Windows.Forms.Padding(0);
			this.MachineStatusTabPage.Name = "MachineStatusTabPage";
			this.MachineStatusTabPage.Size = new System.Drawing.Size(588, 484);
			this.MachineStatusTabPage.TabIndex = 1;
			this.MachineStatusTabPage.Text = "Status";
			// 
			// MachineStatusTableLayoutPanel
			// 
			this.MachineStatusTableLayoutPanel.AutoSize = true;
			this.MachineStatusTableLayoutPanel.ColumnCount = 1;
			this.MachineStatusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
			this.MachineStatusTableLayoutPanel.Controls.Add(this.m_MachineStatusControl, 0, 0);
			this.MachineStatusTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
			this.MachineStatusTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
			this.MachineStatusTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
			this.MachineStatusTableLayoutPanel.Name = "MachineStatusTableLayoutPanel";
			this.MachineStatusTableLayoutPanel.RowCount = 2;
			this.MachineStatusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.MachineStatusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.MachineStatusTableLayoutPanel.Size = new System.Drawing.Size(588, 484);
			this.MachineStatusTableLayoutPanel.TabIndex = 38;
			// 
			// m_MachineStatusControl
			// 
			this.m_MachineStatusControl.AlarmText = "CNC Alarm";
			this.m_MachineStatusControl.AutoScroll = true;
			this.m_MachineStatusControl.AutoSize = true;
			this.m_MachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.m_MachineStatusControl.Location = new System.Drawing.Point(0, 0);
			this.m_MachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
			this.m_MachineStatusControl.MinimumSize = new System.Drawing.Size(300, 410);
			this.m_MachineStatusControl.Name = "m_MachineStatusControl";
			this.m_MachineStatusControl.OverrideOptions = null;
			this.m_MachineStatusControl.OverrideStatusColor = System.Drawing.Color.Green;
			this.m_MachineStatusControl.ShowAlarm = false;
			this.m_MachineStatusControl.ShowAuto = false;
			this.m_MachineStatusControl.ShowEdit = false;
			this.m_MachineStatusControl.ShowFeedHold = false;
			this.m_MachineStatusControl.ShowHandle = false;
			this.m_MachineStatusControl.ShowIdle = false;
			this.m_MachineStatusControl.ShowJog = false;
			this.m_MachineStatusControl.ShowManual = false;
			this.m_MachineStatusControl.ShowMDI = false;
			this.m_MachineStatusControl.ShowOverride = false;
			this.m_MachineStatusControl.ShowSingleBlock = false;
			this.m_MachineStatusControl.Size = new System.Drawing.Size(588, 410);
			this.m_MachineStatusControl.StatusOverrideType = null;
			this.m_MachineStatusControl.StatusToOverride = null;
			this.m_MachineStatusControl.TabIndex = 0;
			this.m_MachineStatusControl.SettingsChanged += new System.EventHandler(this.SettingsChangedUI_ValueChanged);
			// 
			// CountersTabPage
			// 
			this.CountersTabPage.BackColor = System.Drawing.SystemColors.Control;
			this.CountersTabPage.Controls.Add(this.m_CountersControl);
			this.CountersTabPage.Location = new System.Drawing.Point(4, 22);
			this.CountersTabPage.Margin = new System.Windows.Forms.Padding(0);
			this.CountersTabPage.Name = "CountersTabPage";
			this.CountersTabPage.Size = new System.Drawing.Size(588, 484);
			this.CountersTabPage.TabIndex = 3;
			this.CountersTabPage.Text = "Counters";
			// 
			// m_CountersControl
			// 
			this.m_CountersControl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.m_CountersControl.Location = new System.Drawing.Point(0, 0);
			this.m_CountersControl.Margin = new System.Windows.Forms.Padding(0);
			this.m_CountersControl.Name = "m_CountersControl";
			this.m_CountersControl.ShowLineNumber = false;
			this.m_CountersControl.ShowNameOfCounter = false;
			this.m_CountersControl.ShowOffsetDiameter = false;
			this.m_CountersControl.ShowOffsetLength = false;
			this.m_CountersControl.ShowOperatorID = false;
			this.m_CountersControl.ShowPalletID = false;
			this.m_CountersControl.ShowPartCount = false;
			this.m_CountersControl.ShowPartID = false;
			this.m_CountersControl.ShowToolNumber = false;
			this.m_CountersControl.Size = new System.Drawing.Size(588, 484);
			this.m_CountersControl.TabIndex = 1;
			this.m_CountersControl.SettingsChanged += new System.EventHandler(this.SettingsChangedUI_ValueChanged);
			// 
			// SecureGerberPollTimersControl
			// 
			this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.SecureGerberPollTimersControl, 3);
			this.SecureGerberPollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SecureGerberPollTimersControl.Location = new System.Drawing.Point(0, 98);
			this.SecureGerberPollTimersControl.Margin = new System.Windows.Forms.Padding(0);
			this.SecureGerberPollTimersControl.Name = "SecureGerberPollTimersControl";
			this.MachineConnectionTableLayoutPanel.SetRowSpan(this.SecureGerberPollTimersControl, 2);
			this.SecureGerberPollTimersControl.Size = new System.Drawing.Size(338, 49);
			this.SecureGerberPollTimersControl.TabIndex = 26;
			this.SecureGerberPollTimersControl.SettingsChanged += new System.EventHandler(this.SettingsChangedUI_ValueChanged);
			// 
			// SecureGerberConfigControl
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.AutoScroll = true;
			this.AutoScrollMinSize = new System.Drawing.Size(500, 510);
			this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.Controls.Add(this.ConfigurationTabControl);
			this.Name = "SecureGerberConfigControl";
			this.Size = new System.Drawing.Size(596, 510);
			this.ConfigurationTabControl.ResumeLayout(false);
			this.MachineConnectionTabPage.ResumeLayout(false);
			this.MachineConnectionTableLayoutPanel.ResumeLayout(false);
			this.MachineConnectionTableLayoutPanel.PerformLayout();
			this.MachineStatusTabPage.ResumeLayout(false);
			this.MachineStatusTabPage.PerformLayout();
			this.MachineStatusTableLayoutPanel.ResumeLayout(false);
			this.MachineStatusTableLayoutPanel.PerformLayout();
			this.CountersTabPage.ResumeLayout(false);
			this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TabControl ConfigurationTabControl;
        private System.Windows.Forms.TabPage MachineConnectionTabPage;
        private System.Windows.Forms.TabPage MachineStatusTabPage;
        private System.Windows.Forms.TableLayoutPanel MachineConnectionTableLayoutPanel;
        private System.Windows.Forms.Label AddressLabel;
        private Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl m_ConnectionMachineStatusControl;
        private Predator.GUI.PingAddressBox IPAddressTextBox;
		private System.Windows.Forms.TableLayoutPanel MachineStatusTableLayoutPanel;
        private Predator.CNCService.Plugins.Standard_GUI.MachineStatusControl m_MachineStatusControl;
        private System.Windows.Forms.TabPage CountersTabPage;
        private Predator.CNCService.Plugins.Standard_GUI.CountersControl m_CountersControl;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.ComboBox GerberTypeComboBox;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.TextBox UserNameTextBox;
		private System.Windows.Forms.TextBox PasswordTextBox;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.TextBox InstanceTextBox;
		private Predator.CNCService.Plugins.Standard_GUI.PollTimersControl SecureGerberPollTimersControl;


    }
}
