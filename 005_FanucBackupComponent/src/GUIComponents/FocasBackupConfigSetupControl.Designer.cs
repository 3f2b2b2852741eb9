namespace FanucBackupComponent.GUIComponents
{
    partial class FocasBackupConfigSetupControl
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

        #region Component Designer generated code

        private void InitializeComponent()
        {
            this.ConfigTabControl = new System.Windows.Forms.TabControl();
            this.MachineConnectionTabPage = new System.Windows.Forms.TabPage();
            this.MachineConnectionTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.ConnectionRowsControl = new FanucBackupComponent.GUIComponents.BackupRowsControl();
            this.BackupPollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl();
            this.BackupConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl();
            this.BackupTabPage = new System.Windows.Forms.TabPage();
            this.BackupTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.TriggerRowsControl = new FanucBackupComponent.GUIComponents.BackupRowsControl();
            this.OutputStyleLabel = new System.Windows.Forms.Label();
            this.OutputStyleComboBox = new System.Windows.Forms.ComboBox();
            this.OutputRowsControl = new FanucBackupComponent.GUIComponents.BackupRowsControl();
            this.VariableRangesTabPage = new System.Windows.Forms.TabPage();
            this.VariableRangesControl = new FanucBackupComponent.GUIComponents.BackupRowsControl();
            this.ConfigTabControl.SuspendLayout();
            this.MachineConnectionTabPage.SuspendLayout();
            this.MachineConnectionTableLayoutPanel.SuspendLayout();
            this.BackupTabPage.SuspendLayout();
            this.BackupTableLayoutPanel.SuspendLayout();
            this.VariableRangesTabPage.SuspendLayout();
            this.SuspendLayout();
            // 
            // ConfigTabControl
            // 
            this.ConfigTabControl.Controls.Add(this.MachineConnectionTabPage);
            this.ConfigTabControl.Controls.Add(this.BackupTabPage);
            this.ConfigTabControl.Controls.Add(this.VariableRangesTabPage);
            this.ConfigTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ConfigTabControl.Name = "ConfigTabControl";
            this.ConfigTabControl.SelectedIndex = 0;
            // 
            // MachineConnectionTabPage
            // 
            this.MachineConnectionTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MachineConnectionTabPage.Controls.Add(this.MachineConnectionTableLayoutPanel);
            this.MachineConnectionTabPage.Name = "MachineConnectionTabPage";
            this.MachineConnectionTabPage.Text = "Machine Connection";
            // 
            // MachineConnectionTableLayoutPanel
            // 
            this.MachineConnectionTableLayoutPanel.ColumnCount = 1;
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.ConnectionRowsControl, 0, 0);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.BackupPollTimersControl, 0, 1);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.BackupConnectionMachineStatusControl, 0, 2);
            this.MachineConnectionTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineConnectionTableLayoutPanel.Name = "MachineConnectionTableLayoutPanel";
            this.MachineConnectionTableLayoutPanel.RowCount = 3;
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 115F));
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 90F));
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            // 
            // ConnectionRowsControl, BackupPollTimersControl, BackupConnectionMachineStatusControl
            // 
            this.ConnectionRowsControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ConnectionRowsControl.Name = "ConnectionRowsControl";
            this.ConnectionRowsControl.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            this.BackupPollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.BackupPollTimersControl.Name = "BackupPollTimersControl";
            this.BackupPollTimersControl.ShowTimeout = true;
            this.BackupPollTimersControl.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            this.BackupConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.BackupConnectionMachineStatusControl.Name = "BackupConnectionMachineStatusControl";
            this.BackupConnectionMachineStatusControl.ShowErrorResponse = false;
            this.BackupConnectionMachineStatusControl.ShowUnavailable = false;
            this.BackupConnectionMachineStatusControl.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            // 
            // BackupTabPage
            // 
            this.BackupTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.BackupTabPage.Controls.Add(this.BackupTableLayoutPanel);
            this.BackupTabPage.Name = "BackupTabPage";
            this.BackupTabPage.Text = "Backup";
            // 
            // BackupTableLayoutPanel
            // 
            this.BackupTableLayoutPanel.ColumnCount = 2;
            this.BackupTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160F));
            this.BackupTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.BackupTableLayoutPanel.Controls.Add(this.TriggerRowsControl, 0, 0);
            this.BackupTableLayoutPanel.Controls.Add(this.OutputStyleLabel, 0, 1);
            this.BackupTableLayoutPanel.Controls.Add(this.OutputStyleComboBox, 1, 1);
            this.BackupTableLayoutPanel.Controls.Add(this.OutputRowsControl, 0, 2);
            this.BackupTableLayoutPanel.SetColumnSpan(this.TriggerRowsControl, 2);
            this.BackupTableLayoutPanel.SetColumnSpan(this.OutputRowsControl, 2);
            this.BackupTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.BackupTableLayoutPanel.Name = "BackupTableLayoutPanel";
            this.BackupTableLayoutPanel.RowCount = 3;
            this.BackupTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 90F));
            this.BackupTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.BackupTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            // 
            // TriggerRowsControl, OutputStyleLabel, OutputStyleComboBox, OutputRowsControl
            // 
            this.TriggerRowsControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TriggerRowsControl.Name = "TriggerRowsControl";
            this.TriggerRowsControl.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            this.OutputStyleLabel.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.OutputStyleLabel.AutoSize = true;
            this.OutputStyleLabel.Name = "OutputStyleLabel";
            this.OutputStyleLabel.Text = "Output Style";
            this.OutputStyleComboBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.OutputStyleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.OutputStyleComboBox.Items.AddRange(new object[] { "CSV", "CSV Append", "Access", "SQL Server", "Oracle" });
            this.OutputStyleComboBox.Name = "OutputStyleComboBox";
            this.OutputStyleComboBox.SelectedIndexChanged += new System.EventHandler(this.OutputStyleComboBox_SelectedIndexChanged);
            this.OutputRowsControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.OutputRowsControl.Name = "OutputRowsControl";
            this.OutputRowsControl.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            // 
            // VariableRangesTabPage
            // 
            this.VariableRangesTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.VariableRangesTabPage.Controls.Add(this.VariableRangesControl);
            this.VariableRangesTabPage.Name = "VariableRangesTabPage";
            this.VariableRangesTabPage.Text = "Variable Ranges";
            this.VariableRangesControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.VariableRangesControl.Name = "VariableRangesControl";
            this.VariableRangesControl.SettingsChanged += new System.EventHandler(this.StandardControls_SettingsChanged);
            // 
            // FocasBackupConfigSetupControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.ConfigTabControl);
            this.Margin = new System.Windows.Forms.Padding(0);
            this.Name = "FocasBackupConfigSetupControl";
            this.Size = new System.Drawing.Size(640, 420);
            this.ConfigTabControl.ResumeLayout(false);
            this.MachineConnectionTabPage.ResumeLayout(false);
            this.MachineConnectionTableLayoutPanel.ResumeLayout(false);
            this.BackupTabPage.ResumeLayout(false);
            this.BackupTableLayoutPanel.ResumeLayout(false);
            this.BackupTableLayoutPanel.PerformLayout();
            this.VariableRangesTabPage.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.TabControl ConfigTabControl;
        private System.Windows.Forms.TabPage MachineConnectionTabPage;
        private System.Windows.Forms.TableLayoutPanel MachineConnectionTableLayoutPanel;
        private FanucBackupComponent.GUIComponents.BackupRowsControl ConnectionRowsControl;
        private Predator.CNCService.Plugins.Standard_GUI.PollTimersControl BackupPollTimersControl;
        private Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl BackupConnectionMachineStatusControl;
        private System.Windows.Forms.TabPage BackupTabPage;
        private System.Windows.Forms.TableLayoutPanel BackupTableLayoutPanel;
        private FanucBackupComponent.GUIComponents.BackupRowsControl TriggerRowsControl;
        private System.Windows.Forms.Label OutputStyleLabel;
        private System.Windows.Forms.ComboBox OutputStyleComboBox;
        private FanucBackupComponent.GUIComponents.BackupRowsControl OutputRowsControl;
        private System.Windows.Forms.TabPage VariableRangesTabPage;
        private FanucBackupComponent.GUIComponents.BackupRowsControl VariableRangesControl;
    }
}
