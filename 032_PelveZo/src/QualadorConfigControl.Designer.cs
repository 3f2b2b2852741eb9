using Predator.CNCService.Plugins.Standard_GUI;

namespace PelveZo
{
    partial class QualadorConfigControl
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(QualadorConfigControl));
            this.QualadorTabControl = new System.Windows.Forms.TabControl();
            this.MachineConnectionTabPage = new System.Windows.Forms.TabPage();
            this.QualadorTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.label6 = new System.Windows.Forms.Label();
            this.SpindleHeadSideNumericUpDown = new System.Windows.Forms.NumericUpDown();
            this.MachineIPLabel = new System.Windows.Forms.Label();
            this.QualadorConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl();
            this.MachineIPTextBox = new Predator.GUI.PingAddressBox();
            this.label1 = new System.Windows.Forms.Label();
            this.PortNumericUpDown = new System.Windows.Forms.NumericUpDown();
            this.QualadorPollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl();
            this.QualadorMachineStatusTabPage = new System.Windows.Forms.TabPage();
            this.QualadorMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.MachineStatusControl();
            this.SpindleRapidFeedTabPage = new System.Windows.Forms.TabPage();
            this.QualadorSpindleFeedRapidControl = new Predator.CNCService.Plugins.Standard_GUI.SpindleFeedRapidControl();
            this.DigitalIOTabPage = new System.Windows.Forms.TabPage();
            this.QualadorDigitalIOControl = new Predator.CNCService.Plugins.Standard_GUI.DigitalIOControl();
            this.QualadorTabControl.SuspendLayout();
            this.MachineConnectionTabPage.SuspendLayout();
            this.QualadorTableLayoutPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.SpindleHeadSideNumericUpDown)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.PortNumericUpDown)).BeginInit();
            this.QualadorMachineStatusTabPage.SuspendLayout();
            this.SpindleRapidFeedTabPage.SuspendLayout();
            this.DigitalIOTabPage.SuspendLayout();
            this.SuspendLayout();
            // 
            // QualadorTabControl
            // 
            this.QualadorTabControl.Controls.Add(this.MachineConnectionTabPage);
            this.QualadorTabControl.Controls.Add(this.QualadorMachineStatusTabPage);
            this.QualadorTabControl.Controls.Add(this.SpindleRapidFeedTabPage);
            this.QualadorTabControl.Controls.Add(this.DigitalIOTabPage);
            this.QualadorTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.QualadorTabControl.Location = new System.Drawing.Point(0, 0);
            this.QualadorTabControl.Margin = new System.Windows.Forms.Padding(0);
            this.QualadorTabControl.Name = "QualadorTabControl";
            this.QualadorTabControl.SelectedIndex = 0;
            this.QualadorTabControl.Size = new System.Drawing.Size(520, 510);
            this.QualadorTabControl.TabIndex = 0;
            // 
            // MachineConnectionTabPage
            // 
            this.MachineConnectionTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MachineConnectionTabPage.Controls.Add(this.QualadorTableLayoutPanel);
            this.MachineConnectionTabPage.Location = new System.Drawing.Point(4, 22);
            this.MachineConnectionTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MachineConnectionTabPage.Name = "MachineConnectionTabPage";
            this.MachineConnectionTabPage.Size = new System.Drawing.Size(512, 484);
            this.MachineConnectionTabPage.TabIndex = 0;
            this.MachineConnectionTabPage.Text = "Connection";
            // 
            // QualadorTableLayoutPanel
            // 
            this.QualadorTableLayoutPanel.ColumnCount = 5;
            this.QualadorTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125F));
            this.QualadorTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.QualadorTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.51421F));
            this.QualadorTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.74935F));
            this.QualadorTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.67183F));
            this.QualadorTableLayoutPanel.Controls.Add(this.label6, 3, 3);
            this.QualadorTableLayoutPanel.Controls.Add(this.SpindleHeadSideNumericUpDown, 4, 3);
            this.QualadorTableLayoutPanel.Controls.Add(this.MachineIPLabel, 0, 1);
            this.QualadorTableLayoutPanel.Controls.Add(this.QualadorConnectionMachineStatusControl, 0, 5);
            this.QualadorTableLayoutPanel.Controls.Add(this.MachineIPTextBox, 1, 1);
            this.QualadorTableLayoutPanel.Controls.Add(this.label1, 3, 2);
            this.QualadorTableLayoutPanel.Controls.Add(this.PortNumericUpDown, 4, 2);
            this.QualadorTableLayoutPanel.Controls.Add(this.QualadorPollTimersControl, 0, 2);
            this.QualadorTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.QualadorTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.QualadorTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.QualadorTableLayoutPanel.Name = "QualadorTableLayoutPanel";
            this.QualadorTableLayoutPanel.RowCount = 7;
            this.QualadorTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.QualadorTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.QualadorTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.QualadorTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.QualadorTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.QualadorTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.QualadorTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.QualadorTableLayoutPanel.Size = new System.Drawing.Size(512, 484);
            this.QualadorTableLayoutPanel.TabIndex = 0;
            // 
            // label6
            // 
            this.label6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label6.Location = new System.Drawing.Point(315, 72);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(113, 31);
            this.label6.TabIndex = 9;
            this.label6.Text = "Spindle / Head / Side";
            this.label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // SpindleHeadSideNumericUpDown
            // 
            this.SpindleHeadSideNumericUpDown.Dock = System.Windows.Forms.DockStyle.Fill;
            this.SpindleHeadSideNumericUpDown.Location = new System.Drawing.Point(434, 75);
            this.SpindleHeadSideNumericUpDown.Maximum = new decimal(new int[] {
            32,
            0,
            0,
            0});
            this.SpindleHeadSideNumericUpDown.Name = "SpindleHeadSideNumericUpDown";
            this.SpindleHeadSideNumericUpDown.Size = new System.Drawing.Size(75, 20);
            this.SpindleHeadSideNumericUpDown.TabIndex = 10;
            this.SpindleHeadSideNumericUpDown.ValueChanged += new System.EventHandler(this.NumericUpDown_ValueChanged);
            this.SpindleHeadSideNumericUpDown.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.NumericUpDown_KeyPress);
            // 
            // MachineIPLabel
            // 
            this.MachineIPLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineIPLabel.Location = new System.Drawing.Point(3, 20);
            this.MachineIPLabel.Name = "MachineIPLabel";
            this.MachineIPLabel.Size = new System.Drawing.Size(119, 26);
            this.MachineIPLabel.TabIndex = 0;
            this.MachineIPLabel.Text = "Qualador IP";
            this.MachineIPLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // QualadorConnectionMachineStatusControl
            // 
            this.QualadorTableLayoutPanel.SetColumnSpan(this.QualadorConnectionMachineStatusControl, 5);
            this.QualadorConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.QualadorConnectionMachineStatusControl.Location = new System.Drawing.Point(0, 123);
            this.QualadorConnectionMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
            this.QualadorConnectionMachineStatusControl.Name = "QualadorConnectionMachineStatusControl";
            this.QualadorConnectionMachineStatusControl.ShowUnavailable = false;
            this.QualadorConnectionMachineStatusControl.Size = new System.Drawing.Size(512, 366);
            this.QualadorConnectionMachineStatusControl.TabIndex = 4;
            this.QualadorConnectionMachineStatusControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // MachineIPTextBox
            // 
            this.QualadorTableLayoutPanel.SetColumnSpan(this.MachineIPTextBox, 4);
            this.MachineIPTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineIPTextBox.Location = new System.Drawing.Point(128, 23);
            this.MachineIPTextBox.Name = "MachineIPTextBox";
            this.MachineIPTextBox.Size = new System.Drawing.Size(381, 20);
            this.MachineIPTextBox.TabIndex = 1;
            this.MachineIPTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.NumericUpDown_KeyPress);
            // 
            // label1
            // 
            this.label1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label1.Location = new System.Drawing.Point(315, 46);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(113, 26);
            this.label1.TabIndex = 5;
            this.label1.Text = "Port";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // PortNumericUpDown
            // 
            this.PortNumericUpDown.Dock = System.Windows.Forms.DockStyle.Fill;
            this.PortNumericUpDown.Location = new System.Drawing.Point(434, 49);
            this.PortNumericUpDown.Maximum = new decimal(new int[] {
            65535,
            0,
            0,
            0});
            this.PortNumericUpDown.Name = "PortNumericUpDown";
            this.PortNumericUpDown.Size = new System.Drawing.Size(75, 20);
            this.PortNumericUpDown.TabIndex = 6;
            this.PortNumericUpDown.ValueChanged += new System.EventHandler(this.NumericUpDown_ValueChanged);
            this.PortNumericUpDown.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.NumericUpDown_KeyPress);
            // 
            // QualadorPollTimersControl
            // 
            this.QualadorTableLayoutPanel.SetColumnSpan(this.QualadorPollTimersControl, 3);
            this.QualadorPollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.QualadorPollTimersControl.Location = new System.Drawing.Point(0, 46);
            this.QualadorPollTimersControl.Margin = new System.Windows.Forms.Padding(0);
            this.QualadorPollTimersControl.Name = "QualadorPollTimersControl";
            this.QualadorTableLayoutPanel.SetRowSpan(this.QualadorPollTimersControl, 2);
            this.QualadorPollTimersControl.Size = new System.Drawing.Size(312, 57);
            this.QualadorPollTimersControl.TabIndex = 12;
            this.QualadorPollTimersControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // QualadorMachineStatusTabPage
            // 
            this.QualadorMachineStatusTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.QualadorMachineStatusTabPage.Controls.Add(this.QualadorMachineStatusControl);
            this.QualadorMachineStatusTabPage.Location = new System.Drawing.Point(4, 22);
            this.QualadorMachineStatusTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.QualadorMachineStatusTabPage.Name = "QualadorMachineStatusTabPage";
            this.QualadorMachineStatusTabPage.Size = new System.Drawing.Size(512, 484);
            this.QualadorMachineStatusTabPage.TabIndex = 1;
            this.QualadorMachineStatusTabPage.Text = "Status";
            // 
            // QualadorMachineStatusControl
            // 
            this.QualadorMachineStatusControl.AlarmText = "CNC Alarm";
            this.QualadorMachineStatusControl.AutoScroll = true;
            this.QualadorMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.QualadorMachineStatusControl.Location = new System.Drawing.Point(0, 0);
            this.QualadorMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
            this.QualadorMachineStatusControl.Name = "QualadorMachineStatusControl";
            this.QualadorMachineStatusControl.OverrideOptions = ((System.Collections.Generic.List<string>)(resources.GetObject("QualadorMachineStatusControl.OverrideOptions")));
            this.QualadorMachineStatusControl.OverrideStatusColor = System.Drawing.Color.Green;
            this.QualadorMachineStatusControl.ShowHandle = false;
            this.QualadorMachineStatusControl.ShowIdle = false;
            this.QualadorMachineStatusControl.ShowManual = false;
            this.QualadorMachineStatusControl.ShowOverride = false;
            this.QualadorMachineStatusControl.ShowPaused = false;
            this.QualadorMachineStatusControl.Size = new System.Drawing.Size(512, 484);
            this.QualadorMachineStatusControl.StatusOverrideType = null;
            this.QualadorMachineStatusControl.StatusToOverride = null;
            this.QualadorMachineStatusControl.StatusToOverrideEnabled = false;
            this.QualadorMachineStatusControl.TabIndex = 0;
            this.QualadorMachineStatusControl.SettingsChanged += new System.EventHandler(this.MachineStatusControl_SettingsChanged);
            // 
            // SpindleRapidFeedTabPage
            // 
            this.SpindleRapidFeedTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.SpindleRapidFeedTabPage.Controls.Add(this.QualadorSpindleFeedRapidControl);
            this.SpindleRapidFeedTabPage.Location = new System.Drawing.Point(4, 22);
            this.SpindleRapidFeedTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.SpindleRapidFeedTabPage.Name = "SpindleRapidFeedTabPage";
            this.SpindleRapidFeedTabPage.Size = new System.Drawing.Size(512, 484);
            this.SpindleRapidFeedTabPage.TabIndex = 2;
            this.SpindleRapidFeedTabPage.Text = "Spindle, Feed & Rapid";
            // 
            // QualadorSpindleFeedRapidControl
            // 
            this.QualadorSpindleFeedRapidControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.QualadorSpindleFeedRapidControl.Location = new System.Drawing.Point(0, 0);
            this.QualadorSpindleFeedRapidControl.Margin = new System.Windows.Forms.Padding(0);
            this.QualadorSpindleFeedRapidControl.Name = "QualadorSpindleFeedRapidControl";
            this.QualadorSpindleFeedRapidControl.ShowFeedRate = false;
            this.QualadorSpindleFeedRapidControl.ShowPredatorStyleSpindleOverride = false;
            this.QualadorSpindleFeedRapidControl.ShowSpindleLoad = false;
            this.QualadorSpindleFeedRapidControl.ShowSpindleSpeed = false;
            this.QualadorSpindleFeedRapidControl.Size = new System.Drawing.Size(512, 484);
            this.QualadorSpindleFeedRapidControl.TabIndex = 1;
            this.QualadorSpindleFeedRapidControl.SettingsChanged += new System.EventHandler(this.QualadorSpindleFeedRapidControl_SettingsChanged);
            // 
            // DigitalIOTabPage
            // 
            this.DigitalIOTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.DigitalIOTabPage.Controls.Add(this.QualadorDigitalIOControl);
            this.DigitalIOTabPage.Location = new System.Drawing.Point(4, 22);
            this.DigitalIOTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.DigitalIOTabPage.Name = "DigitalIOTabPage";
            this.DigitalIOTabPage.Size = new System.Drawing.Size(512, 484);
            this.DigitalIOTabPage.TabIndex = 3;
            this.DigitalIOTabPage.Text = "Digital IO";
            // 
            // QualadorDigitalIOControl
            // 
            this.QualadorDigitalIOControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.QualadorDigitalIOControl.Location = new System.Drawing.Point(0, 0);
            this.QualadorDigitalIOControl.Margin = new System.Windows.Forms.Padding(0);
            this.QualadorDigitalIOControl.Name = "QualadorDigitalIOControl";
            this.QualadorDigitalIOControl.Size = new System.Drawing.Size(512, 484);
            this.QualadorDigitalIOControl.TabIndex = 0;
            this.QualadorDigitalIOControl.SettingsChanged += new System.EventHandler(this.QualadorDigitalIOControl_SettingsChanged);
            // 
            // QualadorConfigControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.AutoScrollMinSize = new System.Drawing.Size(500, 510);
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.Controls.Add(this.QualadorTabControl);
            this.Margin = new System.Windows.Forms.Padding(0);
            this.Name = "QualadorConfigControl";
            this.Size = new System.Drawing.Size(520, 510);
            this.QualadorTabControl.ResumeLayout(false);
            this.MachineConnectionTabPage.ResumeLayout(false);
            this.QualadorTableLayoutPanel.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.SpindleHeadSideNumericUpDown)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.PortNumericUpDown)).EndInit();
            this.QualadorMachineStatusTabPage.ResumeLayout(false);
            this.SpindleRapidFeedTabPage.ResumeLayout(false);
            this.DigitalIOTabPage.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.TabControl QualadorTabControl;
        private System.Windows.Forms.TabPage MachineConnectionTabPage;
        private System.Windows.Forms.TabPage QualadorMachineStatusTabPage;
        private System.Windows.Forms.TableLayoutPanel QualadorTableLayoutPanel;
        private System.Windows.Forms.Label MachineIPLabel;
        private ConnectionMachineStatusControl QualadorConnectionMachineStatusControl;
        private Predator.GUI.PingAddressBox MachineIPTextBox;
        private MachineStatusControl QualadorMachineStatusControl;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.NumericUpDown PortNumericUpDown;
        private System.Windows.Forms.TabPage SpindleRapidFeedTabPage;
        private SpindleFeedRapidControl QualadorSpindleFeedRapidControl;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.NumericUpDown SpindleHeadSideNumericUpDown;
        private System.Windows.Forms.TabPage DigitalIOTabPage;
        private DigitalIOControl QualadorDigitalIOControl;
        private PollTimersControl QualadorPollTimersControl;
    }
}
