/*
 * A WinForms control for editing a laser device's settings. LoadConfiguration wraps the incoming
 * DeviceConfig in a CincinnatiLaserConfig, and Bind attaches the log-location box and three shared
 * sub-controls to it. Typing in the box, its DoneTyping event and the sub-controls'
 * SettingsChanged events all route through OnSettingsChanged, which raises this control's own
 * SettingsChanged. m_FireEventsFlag is cleared while Bind runs so that binding does not report a
 * change.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace CincinnatiLaserComponent
{
    public class CincinnatiLaserConfigSetupControl : System.Windows.Forms.UserControl, IConfigControl
    {
        /// <summary>
        /// Rebuilt on each LoadConfiguration call and passed by ref into Bind, so the sub-controls
        /// bind to this instance's fields.
        /// </summary>
        private CincinnatiLaserConfig m_Configuration;
        /// <summary>
        /// While false, OnSettingsChanged raises nothing; Bind lowers it for the duration of
        /// binding.
        /// </summary>
        private bool m_FireEventsFlag = true;

        public CincinnatiLaserConfigSetupControl()
        {
            this.InitializeComponent();
        }

        /// <summary>
        /// Reports a change, then hands the text back as received.
        /// </summary>
        private string LaserLogLocationTextBox_DoneTyping(object sender, string preProcessedText)
        {
            this.OnSettingsChanged();
            return preProcessedText;
        }

        private void AnyModification_ValueChanged(object sender, System.EventArgs e)
        {
            this.OnSettingsChanged();
        }
        private void AnyModification_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
        {
            this.OnSettingsChanged();
        }

        /// <summary>
        /// Cancel leaves the box untouched; otherwise setting Text pushes the chosen folder into
        /// LogLocation through the OnPropertyChanged binding made in Bind.
        /// </summary>
        private void BrowseButton_Click(object sender, System.EventArgs e)
        {
            if (this.LaserLogFolderBrowserDialog.ShowDialog() == System.Windows.Forms.DialogResult.Cancel)
            {
                return;
            }
            this.LaserLogLocationTextBox.Text = this.LaserLogFolderBrowserDialog.SelectedPath;
        }
        public bool LoadConfiguration(DeviceConfig config, bool enterprise)
        {
            this.m_Configuration = new CincinnatiLaserConfig(config);
            this.Bind(ref this.m_Configuration, enterprise);
            return true;
        }

        public bool IsSettingsValid()
        {
            return true;
        }

        public event System.EventHandler SettingsChanged;

        public System.Drawing.Bitmap GetDeviceImage()
        {
            return new Bitmap(CincinnatiLaserResources.Cincinnati_Laser_64x64);
        }
        public DeviceConfig FinalConfiguration(DeviceConfig config)
        {
            return config;
        }

        /// <summary>
        /// Stops early when no handler is attached or when Bind has muted events.
        /// </summary>
        public void OnSettingsChanged()
        {
            if (this.SettingsChanged == null || !this.m_FireEventsFlag)
            {
                return;
            }
            this.SettingsChanged(this, new EventArgs());
        }

        private void ClearBinding()
        {
            this.LaserLogLocationTextBox.DataBindings.Clear();
        }

        /// <summary>
        /// The existing Text binding is cleared first because LoadConfiguration may run more than
        /// once, and WinForms rejects a second binding on the same property.
        /// </summary>
        private void Bind(ref CincinnatiLaserConfig config, bool enterprise)
        {
            this.m_FireEventsFlag = false;
            this.ClearBinding();
            this.LaserLogLocationTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", config, "LogLocation", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));

            this.LaserConnectionMachineStatusControl.Bind(ref config.ConnectionStatus);
            this.LaserMachineStatusControl.Bind(ref config.MachineStatus);
            this.LaserPollTimersControl.Bind(ref config.PollTimers);
            // Restored only after every binding is in place, so values pushed into the controls
            // during binding do not raise SettingsChanged.
            this.m_FireEventsFlag = true;
        }

        /// <summary>
        /// Frees the designer's component container, which holds the non-control components created
        /// in InitializeComponent.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private System.Windows.Forms.TabControl ConfigurationTabControl;
        private System.Windows.Forms.TabPage ConntectionTabPage;
        private System.Windows.Forms.TabPage StatusTabPage;
        private System.Windows.Forms.TableLayoutPanel MachineConnectionTableLayoutPanel;
        private Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl LaserConnectionMachineStatusControl;
        private Predator.GUI.PingAddressBox LaserLogLocationTextBox;
        private System.Windows.Forms.Label AddressLabel;
        private System.Windows.Forms.Button BrowseButton;
        private System.Windows.Forms.FolderBrowserDialog LaserLogFolderBrowserDialog;
        private Predator.CNCService.Plugins.Standard_GUI.MachineStatusControl LaserMachineStatusControl;
        private Predator.CNCService.Plugins.Standard_GUI.PollTimersControl LaserPollTimersControl;


        private System.ComponentModel.IContainer components;

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(CincinnatiLaserConfigSetupControl));
            this.ConfigurationTabControl = new System.Windows.Forms.TabControl();
            this.ConntectionTabPage = new System.Windows.Forms.TabPage();
            this.MachineConnectionTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.LaserLogLocationTextBox = new Predator.GUI.PingAddressBox();
            this.AddressLabel = new System.Windows.Forms.Label();
            this.BrowseButton = new System.Windows.Forms.Button();
            this.StatusTabPage = new System.Windows.Forms.TabPage();
            this.LaserLogFolderBrowserDialog = new System.Windows.Forms.FolderBrowserDialog();
            this.LaserConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl();
            this.LaserPollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl();
            this.LaserMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.MachineStatusControl();
            this.ConfigurationTabControl.SuspendLayout();
            this.ConntectionTabPage.SuspendLayout();
            this.MachineConnectionTableLayoutPanel.SuspendLayout();
            this.StatusTabPage.SuspendLayout();
            this.SuspendLayout();
            // 
            // ConfigurationTabControl
            // 
            this.ConfigurationTabControl.Controls.Add(this.ConntectionTabPage);
            this.ConfigurationTabControl.Controls.Add(this.StatusTabPage);
            this.ConfigurationTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ConfigurationTabControl.Location = new System.Drawing.Point(0, 0);
            this.ConfigurationTabControl.Margin = new System.Windows.Forms.Padding(0);
            this.ConfigurationTabControl.Name = "ConfigurationTabControl";
            this.ConfigurationTabControl.SelectedIndex = 0;
            this.ConfigurationTabControl.Size = new System.Drawing.Size(596, 510);
            this.ConfigurationTabControl.TabIndex = 0;
            // 
            // ConntectionTabPage
            // 
            this.ConntectionTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ConntectionTabPage.Controls.Add(this.MachineConnectionTableLayoutPanel);
            this.ConntectionTabPage.Location = new System.Drawing.Point(4, 22);
            this.ConntectionTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ConntectionTabPage.Name = "ConntectionTabPage";
            this.ConntectionTabPage.Size = new System.Drawing.Size(588, 484);
            this.ConntectionTabPage.TabIndex = 0;
            this.ConntectionTabPage.Text = "Connection";
            // 
            // MachineConnectionTableLayoutPanel
            // 
            this.MachineConnectionTableLayoutPanel.BackColor = System.Drawing.SystemColors.Control;
            this.MachineConnectionTableLayoutPanel.ColumnCount = 5;
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.05737F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.9984F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.52431F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.41993F));
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.LaserConnectionMachineStatusControl, 0, 7);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.LaserLogLocationTextBox, 1, 1);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.AddressLabel, 0, 1);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.BrowseButton, 4, 1);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.LaserPollTimersControl, 0, 2);
            this.MachineConnectionTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineConnectionTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.MachineConnectionTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.MachineConnectionTableLayoutPanel.Name = "MachineConnectionTableLayoutPanel";
            this.MachineConnectionTableLayoutPanel.RowCount = 10;
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23F));
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.MachineConnectionTableLayoutPanel.Size = new System.Drawing.Size(588, 484);
            this.MachineConnectionTableLayoutPanel.TabIndex = 1;
            // 
            // LaserLogLocationTextBox
            // 
            this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.LaserLogLocationTextBox, 3);
            this.LaserLogLocationTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LaserLogLocationTextBox.Location = new System.Drawing.Point(125, 20);
            this.LaserLogLocationTextBox.Margin = new System.Windows.Forms.Padding(0);
            this.LaserLogLocationTextBox.Name = "LaserLogLocationTextBox";
            this.LaserLogLocationTextBox.Size = new System.Drawing.Size(372, 23);
            this.LaserLogLocationTextBox.TabIndex = 4;
            this.LaserLogLocationTextBox.DoneTyping += LaserLogLocationTextBox_DoneTyping;
            this.LaserLogLocationTextBox.KeyPress += AnyModification_KeyPress;
            //
            // AddressLabel
            // 
            this.AddressLabel.AutoSize = true;
            this.AddressLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AddressLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.AddressLabel.Location = new System.Drawing.Point(3, 23);
            this.AddressLabel.Margin = new System.Windows.Forms.Padding(3);
            this.AddressLabel.Name = "AddressLabel";
            this.AddressLabel.Size = new System.Drawing.Size(119, 17);
            this.AddressLabel.TabIndex = 1;
            this.AddressLabel.Text = "Laser Log Location";
            this.AddressLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            //
            // BrowseButton
            // 
            this.BrowseButton.AutoSize = true;
            this.BrowseButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.BrowseButton.Dock = System.Windows.Forms.DockStyle.Fill;
            this.BrowseButton.Location = new System.Drawing.Point(497, 20);
            this.BrowseButton.Margin = new System.Windows.Forms.Padding(0);
            this.BrowseButton.Name = "BrowseButton";
            this.BrowseButton.Size = new System.Drawing.Size(91, 23);
            this.BrowseButton.TabIndex = 15;
            this.BrowseButton.Text = "Browse...";
            this.BrowseButton.UseVisualStyleBackColor = true;
            this.BrowseButton.Click += new System.EventHandler(this.BrowseButton_Click);
            // 
            // StatusTabPage
            // 
            this.StatusTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.StatusTabPage.Controls.Add(this.LaserMachineStatusControl);
            this.StatusTabPage.Location = new System.Drawing.Point(4, 22);
            this.StatusTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.StatusTabPage.Name = "StatusTabPage";
            this.StatusTabPage.Size = new System.Drawing.Size(588, 484);
            this.StatusTabPage.TabIndex = 1;
            this.StatusTabPage.Text = "Status";
            // 
            // LaserConnectionMachineStatusControl
            // 
            this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.LaserConnectionMachineStatusControl, 5);
            this.LaserConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LaserConnectionMachineStatusControl.Location = new System.Drawing.Point(0, 126);
            this.LaserConnectionMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
            this.LaserConnectionMachineStatusControl.Name = "LaserConnectionMachineStatusControl";
            this.LaserConnectionMachineStatusControl.ShowUnavailable = false;
            this.LaserConnectionMachineStatusControl.Size = new System.Drawing.Size(588, 100);
            this.LaserConnectionMachineStatusControl.TabIndex = 11;
            this.LaserConnectionMachineStatusControl.SettingsChanged += new System.EventHandler(this.AnyModification_ValueChanged);
            // 
            // LaserPollTimersControl
            // 
            this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.LaserPollTimersControl, 3);
            this.LaserPollTimersControl.Location = new System.Drawing.Point(0, 43);
            this.LaserPollTimersControl.Margin = new System.Windows.Forms.Padding(0);
            this.LaserPollTimersControl.Name = "LaserPollTimersControl";
            this.MachineConnectionTableLayoutPanel.SetRowSpan(this.LaserPollTimersControl, 3);
            this.LaserPollTimersControl.Size = new System.Drawing.Size(338, 63);
            this.LaserPollTimersControl.TabIndex = 17;
            this.LaserPollTimersControl.SettingsChanged += new System.EventHandler(this.AnyModification_ValueChanged);
            // 
            // LaserMachineStatusControl
            // 
            this.LaserMachineStatusControl.AutoScroll = true;
            this.LaserMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LaserMachineStatusControl.Location = new System.Drawing.Point(0, 0);
            this.LaserMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
            this.LaserMachineStatusControl.Name = "LaserMachineStatusControl";
            this.LaserMachineStatusControl.OverrideOptions = ((System.Collections.Generic.List<string>)(resources.GetObject("LaserMachineStatusControl.OverrideOptions")));
            this.LaserMachineStatusControl.OverrideStatusColor = System.Drawing.Color.Green;
            this.LaserMachineStatusControl.ShowAlarm = false;
            this.LaserMachineStatusControl.ShowAuto = false;
            this.LaserMachineStatusControl.ShowEdit = false;
            this.LaserMachineStatusControl.ShowEmergencyStop = false;
            this.LaserMachineStatusControl.ShowFeedHold = false;
            this.LaserMachineStatusControl.ShowHandle = false;
            this.LaserMachineStatusControl.ShowJog = false;
            this.LaserMachineStatusControl.ShowManual = false;
            this.LaserMachineStatusControl.ShowMDI = false;
            this.LaserMachineStatusControl.ShowOverride = false;
            this.LaserMachineStatusControl.ShowPaused = false;
            this.LaserMachineStatusControl.ShowSingleBlock = false;
            this.LaserMachineStatusControl.Size = new System.Drawing.Size(588, 484);
            this.LaserMachineStatusControl.StatusOverrideType = null;
            this.LaserMachineStatusControl.StatusToOverride = null;
            this.LaserMachineStatusControl.StatusToOverrideEnabled = false;
            this.LaserMachineStatusControl.TabIndex = 0;
            this.LaserMachineStatusControl.SettingsChanged += new System.EventHandler(this.AnyModification_ValueChanged);
            // 
            // CincinnatiLaserConfigSetupControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.AutoScrollMinSize = new System.Drawing.Size(500, 510);
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.Controls.Add(this.ConfigurationTabControl);
            this.DoubleBuffered = true;
            this.Name = "CincinnatiLaserConfigSetupControl";
            this.Size = new System.Drawing.Size(596, 510);
            this.ConfigurationTabControl.ResumeLayout(false);
            this.ConntectionTabPage.ResumeLayout(false);
            this.MachineConnectionTableLayoutPanel.ResumeLayout(false);
            this.MachineConnectionTableLayoutPanel.PerformLayout();
            this.StatusTabPage.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion Component Designer generated code
    }
}
