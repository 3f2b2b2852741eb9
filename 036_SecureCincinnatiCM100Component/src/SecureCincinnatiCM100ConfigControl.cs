/*
 * A Windows Forms panel for editing one machine's address, database name, poll timers and
 * connection and machine status settings. LoadConfiguration wraps the incoming DeviceConfig in a
 * configuration object, checks it, then Bind copies its values into the controls and wires two-way
 * bindings. Edits in any bound control raise SettingsChanged, except while Bind runs, when
 * m_FireEventsFlag holds events back.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;

namespace SecureCincinnatiCM100Component
{
    public class SecureCincinnatiCM100ConfigControl : UserControl, Predator.CNCService.Plugins.Standard_GUI.IConfigControl
    {
        private SecureCincinnatiCM100Configuration m_Config;
        private IContainer components;
        private TabControl ConfigurationTabControl;
        private TabPage MachineConnectionTabPage;
        private TabPage MachineStatusTabPage;
        private TableLayoutPanel MachineConnectionTableLayoutPanel;
        private Label AddressLabel;
        private ConnectionMachineStatusControl CincinnatiCM100ConnectionMachineStatusControl;
        private PingAddressBox IPAddressTextBox;
        private TableLayoutPanel MachineStatusTableLayoutPanel;
        private MachineStatusControl CincinnatiCM100MachineStatusControl;
        private Label label3;
        private TextBox DatabasePathTextBox;
        private PollTimersControl SecureCincinnatiCM100PollTimersControl;
        /// <summary>
        /// While false, OnSettingsChanged raises nothing, so Bind's own updates to the controls are
        /// not reported as user edits.
        /// </summary>
        private bool m_FireEventsFlag = true;

        public SecureCincinnatiCM100ConfigControl()
        {
            InitializeComponent();
        }

        private void OnSettingsChanged()
        {
            if (SettingsChanged != null && m_FireEventsFlag)
            {
                SettingsChanged(this, EventArgs.Empty);
            }
        }

        private void UI_ValueChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void UI_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Control characters such as backspace are skipped here, but the text change they
            // cause still reports through TextChanged.
            if (char.IsControl(e.KeyChar))
            {
                return;
            }

            OnSettingsChanged();
        }

        public event EventHandler SettingsChanged;

        /// <summary>
        /// Returns false and leaves the controls untouched when machineConfig is null or fails
        /// validation. Otherwise it replaces m_Config and rebinds every control to the new object.
        /// </summary>
        public bool LoadConfiguration(DeviceConfig machineConfig, bool enterpise)
        {
            if (machineConfig == null)
            {
                return false;
            }

            m_Config = new SecureCincinnatiCM100Configuration(machineConfig);

            if (!ValidateConfiguration(m_Config))
            {
                return false;
            }

            Bind(ref m_Config, enterpise);
            return true;
        }

        public bool IsSettingsValid()
        {
            return ValidateConfiguration(m_Config);
        }

        public DeviceConfig FinalConfiguration(DeviceConfig config)
        {
            return config;
        }

        private void ClearBinding()
        {
            IPAddressTextBox.DataBindings.Clear();
            DatabasePathTextBox.DataBindings.Clear();
        }

        private void Bind(ref SecureCincinnatiCM100Configuration config, bool enterprise)
        {
            m_FireEventsFlag = false;
            // Rebinding without clearing would add a second binding to the same Text property,
            // which Windows Forms rejects.
            ClearBinding();

            IPAddressTextBox.Text = config.Address;
            DatabasePathTextBox.Text = config.DatabasePath;

            // OnPropertyChanged writes each keystroke back to the configuration at once, rather
            // than waiting for the box to lose focus.
            IPAddressTextBox.DataBindings.Add("Text", config, "Address", true, DataSourceUpdateMode.OnPropertyChanged);
            DatabasePathTextBox.DataBindings.Add("Text", config, "DatabasePath", true, DataSourceUpdateMode.OnPropertyChanged);

            // Fields are passed by ref, so each child control reads and assigns the
            // configuration's own field.
            CincinnatiCM100ConnectionMachineStatusControl.Bind(ref config.ConnectionStatus);
            CincinnatiCM100MachineStatusControl.Bind(ref config.MachineStatus);
            SecureCincinnatiCM100PollTimersControl.Bind(ref config.PollTimers);

            m_FireEventsFlag = true;
        }

        private bool ValidateConfiguration(SecureCincinnatiCM100Configuration machineConfig)
        {
            return true;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The Connection tab uses a five-column grid: a fixed 125-pixel label column and four 25%
        /// columns. The address and database boxes span four columns, the poll timers three, and
        /// the connection status all five.
        /// </summary>
        private void InitializeComponent()
        {
            ConfigurationTabControl = new TabControl();
            MachineConnectionTabPage = new TabPage();
            MachineConnectionTableLayoutPanel = new TableLayoutPanel();
            AddressLabel = new Label();
            CincinnatiCM100ConnectionMachineStatusControl = new ConnectionMachineStatusControl();
            IPAddressTextBox = new PingAddressBox();
            label3 = new Label();
            DatabasePathTextBox = new TextBox();
            MachineStatusTabPage = new TabPage();
            MachineStatusTableLayoutPanel = new TableLayoutPanel();
            CincinnatiCM100MachineStatusControl = new MachineStatusControl();
            SecureCincinnatiCM100PollTimersControl = new PollTimersControl();
            ConfigurationTabControl.SuspendLayout();
            MachineConnectionTabPage.SuspendLayout();
            MachineConnectionTableLayoutPanel.SuspendLayout();
            MachineStatusTabPage.SuspendLayout();
            MachineStatusTableLayoutPanel.SuspendLayout();
            SuspendLayout();

            // ConfigurationTabControl
            ConfigurationTabControl.Controls.Add(MachineConnectionTabPage);
            ConfigurationTabControl.Controls.Add(MachineStatusTabPage);
            ConfigurationTabControl.Dock = DockStyle.Fill;
            ConfigurationTabControl.Location = new Point(0, 0);
            ConfigurationTabControl.Margin = new Padding(0);
            ConfigurationTabControl.Name = "ConfigurationTabControl";
            ConfigurationTabControl.SelectedIndex = 0;
            ConfigurationTabControl.Size = new Size(520, 510);
            ConfigurationTabControl.TabIndex = 0;

            // MachineConnectionTabPage
            MachineConnectionTabPage.BackColor = SystemColors.Control;
            MachineConnectionTabPage.Controls.Add(MachineConnectionTableLayoutPanel);
            MachineConnectionTabPage.Location = new Point(4, 22);
            MachineConnectionTabPage.Margin = new Padding(0);
            MachineConnectionTabPage.Name = "MachineConnectionTabPage";
            MachineConnectionTabPage.Size = new Size(512, 484);
            MachineConnectionTabPage.TabIndex = 0;
            MachineConnectionTabPage.Text = "Connection";

            // MachineConnectionTableLayoutPanel
            MachineConnectionTableLayoutPanel.BackColor = SystemColors.Control;
            MachineConnectionTableLayoutPanel.ColumnCount = 5;
            MachineConnectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 125f));
            MachineConnectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 25f));
            MachineConnectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 25f));
            MachineConnectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 25f));
            MachineConnectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 25f));
            MachineConnectionTableLayoutPanel.Controls.Add(AddressLabel, 0, 1);
            MachineConnectionTableLayoutPanel.Controls.Add(CincinnatiCM100ConnectionMachineStatusControl, 0, 5);
            MachineConnectionTableLayoutPanel.Controls.Add(IPAddressTextBox, 1, 1);
            MachineConnectionTableLayoutPanel.Controls.Add(label3, 0, 2);
            MachineConnectionTableLayoutPanel.Controls.Add(DatabasePathTextBox, 1, 2);
            MachineConnectionTableLayoutPanel.Controls.Add(SecureCincinnatiCM100PollTimersControl, 0, 3);
            MachineConnectionTableLayoutPanel.Dock = DockStyle.Fill;
            MachineConnectionTableLayoutPanel.Location = new Point(0, 0);
            MachineConnectionTableLayoutPanel.Margin = new Padding(0);
            MachineConnectionTableLayoutPanel.Name = "MachineConnectionTableLayoutPanel";
            MachineConnectionTableLayoutPanel.RowCount = 8;
            MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 20f));
            MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle());
            MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle());
            MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle());
            MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 20f));
            MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle());
            MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle());
            MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 20f));
            MachineConnectionTableLayoutPanel.Size = new Size(512, 484);
            MachineConnectionTableLayoutPanel.TabIndex = 1;

            // AddressLabel
            AddressLabel.AutoSize = true;
            AddressLabel.Dock = DockStyle.Fill;
            AddressLabel.ImageAlign = ContentAlignment.MiddleRight;
            AddressLabel.Location = new Point(3, 23);
            AddressLabel.Margin = new Padding(3);
            AddressLabel.Name = "AddressLabel";
            AddressLabel.Size = new Size(119, 20);
            AddressLabel.TabIndex = 0;
            AddressLabel.Text = "Cincinnati CM100 IP";
            AddressLabel.TextAlign = ContentAlignment.MiddleRight;

            // CincinnatiCM100ConnectionMachineStatusControl
            MachineConnectionTableLayoutPanel.SetColumnSpan(CincinnatiCM100ConnectionMachineStatusControl, 5);
            CincinnatiCM100ConnectionMachineStatusControl.Dock = DockStyle.Fill;
            CincinnatiCM100ConnectionMachineStatusControl.Location = new Point(0, 138);
            CincinnatiCM100ConnectionMachineStatusControl.Margin = new Padding(0);
            CincinnatiCM100ConnectionMachineStatusControl.Name = "CincinnatiCM100ConnectionMachineStatusControl";
            CincinnatiCM100ConnectionMachineStatusControl.ShowErrorResponse = false;
            CincinnatiCM100ConnectionMachineStatusControl.ShowUnavailable = false;
            CincinnatiCM100ConnectionMachineStatusControl.Size = new Size(512, 75);
            CincinnatiCM100ConnectionMachineStatusControl.TabIndex = 11;
            CincinnatiCM100ConnectionMachineStatusControl.SettingsChanged += UI_ValueChanged;

            // IPAddressTextBox
            MachineConnectionTableLayoutPanel.SetColumnSpan(IPAddressTextBox, 4);
            IPAddressTextBox.Dock = DockStyle.Fill;
            IPAddressTextBox.Location = new Point(128, 23);
            IPAddressTextBox.Name = "IPAddressTextBox";
            IPAddressTextBox.Size = new Size(381, 20);
            IPAddressTextBox.TabIndex = 12;
            IPAddressTextBox.TextChanged += UI_ValueChanged;
            IPAddressTextBox.KeyPress += UI_KeyPress;

            // label3
            label3.AutoSize = true;
            label3.Dock = DockStyle.Fill;
            label3.Location = new Point(3, 46);
            label3.Name = "label3";
            label3.Size = new Size(119, 26);
            label3.TabIndex = 14;
            label3.Text = "Database Name";
            label3.TextAlign = ContentAlignment.MiddleRight;

            // DatabasePathTextBox
            MachineConnectionTableLayoutPanel.SetColumnSpan(DatabasePathTextBox, 4);
            DatabasePathTextBox.Dock = DockStyle.Fill;
            DatabasePathTextBox.Location = new Point(128, 49);
            DatabasePathTextBox.Name = "DatabasePathTextBox";
            DatabasePathTextBox.Size = new Size(381, 20);
            DatabasePathTextBox.TabIndex = 15;
            DatabasePathTextBox.TextChanged += UI_ValueChanged;
            DatabasePathTextBox.KeyPress += UI_KeyPress;

            // MachineStatusTabPage
            MachineStatusTabPage.BackColor = SystemColors.Control;
            MachineStatusTabPage.Controls.Add(MachineStatusTableLayoutPanel);
            MachineStatusTabPage.Location = new Point(4, 22);
            MachineStatusTabPage.Margin = new Padding(0);
            MachineStatusTabPage.Name = "MachineStatusTabPage";
            MachineStatusTabPage.Size = new Size(512, 484);
            MachineStatusTabPage.TabIndex = 1;
            MachineStatusTabPage.Text = "Status";

            // MachineStatusTableLayoutPanel
            MachineStatusTableLayoutPanel.AutoSize = true;
            MachineStatusTableLayoutPanel.ColumnCount = 1;
            MachineStatusTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            MachineStatusTableLayoutPanel.Controls.Add(CincinnatiCM100MachineStatusControl, 0, 0);
            MachineStatusTableLayoutPanel.Dock = DockStyle.Fill;
            MachineStatusTableLayoutPanel.Location = new Point(0, 0);
            MachineStatusTableLayoutPanel.Margin = new Padding(0);
            MachineStatusTableLayoutPanel.Name = "MachineStatusTableLayoutPanel";
            MachineStatusTableLayoutPanel.RowCount = 2;
            MachineStatusTableLayoutPanel.RowStyles.Add(new RowStyle());
            MachineStatusTableLayoutPanel.RowStyles.Add(new RowStyle());
            MachineStatusTableLayoutPanel.Size = new Size(512, 484);
            MachineStatusTableLayoutPanel.TabIndex = 38;

            // CincinnatiCM100MachineStatusControl
            CincinnatiCM100MachineStatusControl.AutoScroll = true;
            CincinnatiCM100MachineStatusControl.AutoSize = true;
            CincinnatiCM100MachineStatusControl.Dock = DockStyle.Fill;
            CincinnatiCM100MachineStatusControl.Location = new Point(0, 0);
            CincinnatiCM100MachineStatusControl.Margin = new Padding(0);
            CincinnatiCM100MachineStatusControl.MinimumSize = new Size(300, 410);
            CincinnatiCM100MachineStatusControl.Name = "CincinnatiCM100MachineStatusControl";
            CincinnatiCM100MachineStatusControl.OverrideOptions = (List<string>)null;
            CincinnatiCM100MachineStatusControl.OverrideStatusColor = Color.Green;
            CincinnatiCM100MachineStatusControl.ShowAuto = false;
            CincinnatiCM100MachineStatusControl.ShowEdit = false;
            CincinnatiCM100MachineStatusControl.ShowEmergencyStop = false;
            CincinnatiCM100MachineStatusControl.ShowFeedHold = false;
            CincinnatiCM100MachineStatusControl.ShowHandle = false;
            CincinnatiCM100MachineStatusControl.ShowIdle = false;
            CincinnatiCM100MachineStatusControl.ShowJog = false;
            CincinnatiCM100MachineStatusControl.ShowManual = false;
            CincinnatiCM100MachineStatusControl.ShowMDI = false;
            CincinnatiCM100MachineStatusControl.ShowOverride = false;
            CincinnatiCM100MachineStatusControl.ShowPaused = false;
            CincinnatiCM100MachineStatusControl.ShowSingleBlock = false;
            CincinnatiCM100MachineStatusControl.Size = new Size(512, 410);
            CincinnatiCM100MachineStatusControl.StatusOverrideType = (string)null;
            CincinnatiCM100MachineStatusControl.StatusToOverride = (string)null;
            CincinnatiCM100MachineStatusControl.TabIndex = 0;
            CincinnatiCM100MachineStatusControl.SettingsChanged += UI_ValueChanged;

            // SecureCincinnatiCM100PollTimersControl
            MachineConnectionTableLayoutPanel.SetColumnSpan(SecureCincinnatiCM100PollTimersControl, 3);
            SecureCincinnatiCM100PollTimersControl.Dock = DockStyle.Fill;
            SecureCincinnatiCM100PollTimersControl.Location = new Point(0, 72);
            SecureCincinnatiCM100PollTimersControl.Margin = new Padding(0);
            SecureCincinnatiCM100PollTimersControl.Name = "SecureCincinnatiCM100PollTimersControl";
            SecureCincinnatiCM100PollTimersControl.Size = new Size(317, 46);
            SecureCincinnatiCM100PollTimersControl.TabIndex = 16;
            SecureCincinnatiCM100PollTimersControl.SettingsChanged += UI_ValueChanged;

            // SecureCincinnatiCM100ConfigControl
            AutoScaleDimensions = new SizeF(6f, 13f);
            AutoScaleMode = AutoScaleMode.Font;
            AutoScroll = true;
            AutoScrollMinSize = new Size(500, 510);
            AutoSizeMode = AutoSizeMode.GrowAndShrink;
            Controls.Add(ConfigurationTabControl);
            Name = "SecureCincinnatiCM100ConfigControl";
            Size = new Size(520, 510);
            ConfigurationTabControl.ResumeLayout(false);
            MachineConnectionTabPage.ResumeLayout(false);
            MachineConnectionTableLayoutPanel.ResumeLayout(false);
            MachineConnectionTableLayoutPanel.PerformLayout();
            MachineStatusTabPage.ResumeLayout(false);
            MachineStatusTabPage.PerformLayout();
            MachineStatusTableLayoutPanel.ResumeLayout(false);
            MachineStatusTableLayoutPanel.PerformLayout();
            ResumeLayout(false);
        }
    }
}
