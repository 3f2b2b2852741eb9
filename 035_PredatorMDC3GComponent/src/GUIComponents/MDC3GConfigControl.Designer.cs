using System.Windows.Forms;

namespace PredatorMDC3GComponent.GUIComponents
{
    partial class MDC3GConfigControl
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.MDC3GTabControl = new System.Windows.Forms.TabControl();
            this.MachineConnectionTabPage = new System.Windows.Forms.TabPage();
            this.MDC3GTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.MachineURLLabel = new System.Windows.Forms.Label();
            this.MDC3GConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl();
            this.MachineURLTextBox = new Predator.GUI.PingAddressBox();
            this.PortNumericUpDown = new System.Windows.Forms.NumericUpDown();
            this.label1 = new System.Windows.Forms.Label();
            this.MDC3GPollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl();
            this.Input1to12TabPage = new System.Windows.Forms.TabPage();
            this.Inputs1To12Control = new PredatorMDC3GComponent.GUIComponents.MDC3GInputCoilControl();
            this.Input13to24TabPage = new System.Windows.Forms.TabPage();
            this.Inputs13To24Control = new PredatorMDC3GComponent.GUIComponents.MDC3GInputCoilControl();
            this.MDC3GTabControl.SuspendLayout();
            this.MachineConnectionTabPage.SuspendLayout();
            this.MDC3GTableLayoutPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.PortNumericUpDown)).BeginInit();
            this.Input1to12TabPage.SuspendLayout();
            this.Input13to24TabPage.SuspendLayout();
            this.SuspendLayout();
            // 
            // MDC3GTabControl
            // 
            this.MDC3GTabControl.Controls.Add(this.MachineConnectionTabPage);
            this.MDC3GTabControl.Controls.Add(this.Input1to12TabPage);
            this.MDC3GTabControl.Controls.Add(this.Input13to24TabPage);
            this.MDC3GTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MDC3GTabControl.Location = new System.Drawing.Point(0, 0);
            this.MDC3GTabControl.Margin = new System.Windows.Forms.Padding(0);
            this.MDC3GTabControl.Name = "MDC3GTabControl";
            this.MDC3GTabControl.SelectedIndex = 0;
            this.MDC3GTabControl.Size = new System.Drawing.Size(1156, 981);
            this.MDC3GTabControl.TabIndex = 0;
            // 
            // MachineConnectionTabPage
            // 
            this.MachineConnectionTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MachineConnectionTabPage.Controls.Add(this.MDC3GTableLayoutPanel);
            this.MachineConnectionTabPage.Location = new System.Drawing.Point(8, 39);
            this.MachineConnectionTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MachineConnectionTabPage.Name = "MachineConnectionTabPage";
            this.MachineConnectionTabPage.Size = new System.Drawing.Size(1140, 934);
            this.MachineConnectionTabPage.TabIndex = 0;
            this.MachineConnectionTabPage.Text = "Connection";
            // 
            // MDC3GTableLayoutPanel
            // 
            this.MDC3GTableLayoutPanel.ColumnCount = 5;
            this.MDC3GTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250F));
            this.MDC3GTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.MDC3GTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.MDC3GTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.MDC3GTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.MDC3GTableLayoutPanel.Controls.Add(this.MachineURLLabel, 0, 1);
            this.MDC3GTableLayoutPanel.Controls.Add(this.MDC3GConnectionMachineStatusControl, 0, 6);
            this.MDC3GTableLayoutPanel.Controls.Add(this.MachineURLTextBox, 1, 1);
            this.MDC3GTableLayoutPanel.Controls.Add(this.PortNumericUpDown, 4, 2);
            this.MDC3GTableLayoutPanel.Controls.Add(this.label1, 3, 2);
            this.MDC3GTableLayoutPanel.Controls.Add(this.MDC3GPollTimersControl, 0, 2);
            this.MDC3GTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MDC3GTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.MDC3GTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.MDC3GTableLayoutPanel.Name = "MDC3GTableLayoutPanel";
            this.MDC3GTableLayoutPanel.RowCount = 8;
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize));
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize));
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100F));
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize));
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38F));
            this.MDC3GTableLayoutPanel.Size = new System.Drawing.Size(1140, 934);
            this.MDC3GTableLayoutPanel.TabIndex = 0;
            // 
            // MachineURLLabel
            // 
            this.MachineURLLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineURLLabel.Location = new System.Drawing.Point(6, 38);
            this.MachineURLLabel.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.MachineURLLabel.Name = "MachineURLLabel";
            this.MachineURLLabel.Size = new System.Drawing.Size(238, 50);
            this.MachineURLLabel.TabIndex = 0;
            this.MachineURLLabel.Text = "Device Address";
            this.MachineURLLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // MDC3GConnectionMachineStatusControl
            // 
            this.MDC3GTableLayoutPanel.SetColumnSpan(this.MDC3GConnectionMachineStatusControl, 5);
            this.MDC3GConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MDC3GConnectionMachineStatusControl.Location = new System.Drawing.Point(0, 376);
            this.MDC3GConnectionMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
            this.MDC3GConnectionMachineStatusControl.Name = "MDC3GConnectionMachineStatusControl";
            this.MDC3GConnectionMachineStatusControl.ShowUnavailable = false;
            this.MDC3GConnectionMachineStatusControl.Size = new System.Drawing.Size(1140, 754);
            this.MDC3GConnectionMachineStatusControl.TabIndex = 4;
            this.MDC3GConnectionMachineStatusControl.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // MachineURLTextBox
            // 
            this.MachineURLTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
            this.MDC3GTableLayoutPanel.SetColumnSpan(this.MachineURLTextBox, 4);
            this.MachineURLTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineURLTextBox.Location = new System.Drawing.Point(256, 44);
            this.MachineURLTextBox.Margin = new System.Windows.Forms.Padding(6);
            this.MachineURLTextBox.Multiline = false;
            this.MachineURLTextBox.Name = "MachineURLTextBox";
            this.MachineURLTextBox.Size = new System.Drawing.Size(878, 38);
            this.MachineURLTextBox.TabIndex = 1;
            this.MachineURLTextBox.TextChanged += new System.EventHandler(this.Any_SettingsChanged);
            this.MachineURLTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.MachineURLTextBox_KeyPress);
            // 
            // PortNumericUpDown
            // 
            this.PortNumericUpDown.Dock = System.Windows.Forms.DockStyle.Fill;
            this.PortNumericUpDown.Location = new System.Drawing.Point(922, 94);
            this.PortNumericUpDown.Margin = new System.Windows.Forms.Padding(6);
            this.PortNumericUpDown.Maximum = new decimal(new int[] {
            65535,
            0,
            0,
            0});
            this.PortNumericUpDown.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.PortNumericUpDown.Name = "PortNumericUpDown";
            this.PortNumericUpDown.Size = new System.Drawing.Size(212, 31);
            this.PortNumericUpDown.TabIndex = 6;
            this.PortNumericUpDown.Value = new decimal(new int[] {
            502,
            0,
            0,
            0});
            this.PortNumericUpDown.ValueChanged += new System.EventHandler(this.Any_SettingsChanged);
            this.PortNumericUpDown.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.NumericUpDown_KeyPress);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label1.Location = new System.Drawing.Point(700, 88);
            this.label1.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(210, 38);
            this.label1.TabIndex = 7;
            this.label1.Text = "Port";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // MDC3GPollTimersControl
            // 
            this.MDC3GTableLayoutPanel.SetColumnSpan(this.MDC3GPollTimersControl, 3);
            this.MDC3GPollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MDC3GPollTimersControl.Location = new System.Drawing.Point(0, 88);
            this.MDC3GPollTimersControl.Margin = new System.Windows.Forms.Padding(0);
            this.MDC3GPollTimersControl.Name = "MDC3GPollTimersControl";
            this.MDC3GTableLayoutPanel.SetRowSpan(this.MDC3GPollTimersControl, 2);
            this.MDC3GPollTimersControl.ShowTimeout = true;
            this.MDC3GPollTimersControl.Size = new System.Drawing.Size(694, 150);
            this.MDC3GPollTimersControl.TabIndex = 8;
            this.MDC3GPollTimersControl.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // Input1to12TabPage
            // 
            this.Input1to12TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Input1to12TabPage.Controls.Add(this.Inputs1To12Control);
            this.Input1to12TabPage.Location = new System.Drawing.Point(8, 39);
            this.Input1to12TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Input1to12TabPage.Name = "Input1to12TabPage";
            this.Input1to12TabPage.Size = new System.Drawing.Size(1140, 934);
            this.Input1to12TabPage.TabIndex = 1;
            this.Input1to12TabPage.Text = "Input 1 - 12";
            // 
            // Inputs1To12Control
            // 
            this.Inputs1To12Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Inputs1To12Control.Location = new System.Drawing.Point(0, 0);
            this.Inputs1To12Control.Margin = new System.Windows.Forms.Padding(0);
            this.Inputs1To12Control.Name = "Inputs1To12Control";
            this.Inputs1To12Control.RowLabels.AddRange(new string[] {
            "1st Input",
            "2nd Input",
            "3rd Input",
            "4th Input",
            "5th Input",
            "6th Input",
            "7th Input",
            "8th Input",
            "9th Input",
            "10th Input",
            "11th Input",
            "12th Input"});
            this.Inputs1To12Control.Size = new System.Drawing.Size(1140, 934);
            this.Inputs1To12Control.TabIndex = 0;
            this.Inputs1To12Control.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // Input13to24TabPage
            // 
            this.Input13to24TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Input13to24TabPage.Controls.Add(this.Inputs13To24Control);
            this.Input13to24TabPage.Location = new System.Drawing.Point(8, 39);
            this.Input13to24TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Input13to24TabPage.Name = "Input13to24TabPage";
            this.Input13to24TabPage.Size = new System.Drawing.Size(1140, 934);
            this.Input13to24TabPage.TabIndex = 2;
            this.Input13to24TabPage.Text = "Input 13 - 24";
            // 
            // Inputs13To24Control
            // 
            this.Inputs13To24Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Inputs13To24Control.Location = new System.Drawing.Point(0, 0);
            this.Inputs13To24Control.Margin = new System.Windows.Forms.Padding(0);
            this.Inputs13To24Control.Name = "Inputs13To24Control";
            this.Inputs13To24Control.RowLabels.AddRange(new string[] {
            "13th Input",
            "14th Input",
            "15th Input",
            "16th Input",
            "17th Input",
            "18th Input",
            "19th Input",
            "20th Input",
            "21st Input",
            "22nd Input",
            "23rd Input",
            "24th Input"});
            this.Inputs13To24Control.Size = new System.Drawing.Size(1140, 934);
            this.Inputs13To24Control.TabIndex = 0;
            this.Inputs13To24Control.SettingsChanged += new System.EventHandler(this.Any_SettingsChanged);
            // 
            // MDC3GConfigControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(12F, 25F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.AutoScrollMinSize = new System.Drawing.Size(500, 510);
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.Controls.Add(this.MDC3GTabControl);
            this.Margin = new System.Windows.Forms.Padding(0);
            this.Name = "MDC3GConfigControl";
            this.Size = new System.Drawing.Size(1156, 981);
            this.MDC3GTabControl.ResumeLayout(false);
            this.MachineConnectionTabPage.ResumeLayout(false);
            this.MDC3GTableLayoutPanel.ResumeLayout(false);
            this.MDC3GTableLayoutPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.PortNumericUpDown)).EndInit();
            this.Input1to12TabPage.ResumeLayout(false);
            this.Input13to24TabPage.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private TabControl MDC3GTabControl;
        private TabPage MachineConnectionTabPage;
        private TableLayoutPanel MDC3GTableLayoutPanel;
        private Label MachineURLLabel;
        private Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl MDC3GConnectionMachineStatusControl;
        private Predator.GUI.PingAddressBox MachineURLTextBox;

        private NumericUpDown PortNumericUpDown;
        private Label label1;
        private Predator.CNCService.Plugins.Standard_GUI.PollTimersControl MDC3GPollTimersControl;
        private TabPage Input1to12TabPage;
        private TabPage Input13to24TabPage;
        private MDC3GInputCoilControl Inputs1To12Control;
        private MDC3GInputCoilControl Inputs13To24Control;
    }
}
