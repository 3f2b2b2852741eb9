namespace Predator.CNCService.Plugins.Standard_GUI
{
    partial class DatabaseConfigControl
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
            this.DatabaseTabControl = new System.Windows.Forms.TabControl();
            this.MachineConnectionTabPage = new System.Windows.Forms.TabPage();
            this.QueryTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.ServerNameAddressBox = new Predator.GUI.PingAddressBox();
            this.DatabaseNameTextBox = new System.Windows.Forms.TextBox();
            this.UserNameTextBox = new System.Windows.Forms.TextBox();
            this.PasswordTextBox = new System.Windows.Forms.TextBox();
            this.DatabasePollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl();
            this.QueryConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl();
            this.QueryTabPages = new System.Windows.Forms.TabPage[5];
            this.ThresholdTabPages = new System.Windows.Forms.TabPage[5];
            this.TagControls = new Predator.CNCService.Plugins.Standard_GUI.TagControl[5];
            this.ThresholdControls = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl[5];
            this.DatabaseTabControl.SuspendLayout();
            this.MachineConnectionTabPage.SuspendLayout();
            this.QueryTableLayoutPanel.SuspendLayout();
            this.SuspendLayout();
            // 
            // DatabaseTabControl
            // 
            this.DatabaseTabControl.Controls.Add(this.MachineConnectionTabPage);
            this.DatabaseTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.DatabaseTabControl.Name = "DatabaseTabControl";
            this.DatabaseTabControl.SelectedIndex = 0;
            // 
            // MachineConnectionTabPage
            // 
            this.MachineConnectionTabPage.BackColor = System.Drawing.SystemColors.Control;
            this.MachineConnectionTabPage.Controls.Add(this.QueryTableLayoutPanel);
            this.MachineConnectionTabPage.Name = "MachineConnectionTabPage";
            this.MachineConnectionTabPage.Text = "Connection";
            // 
            // QueryTableLayoutPanel
            // 
            this.QueryTableLayoutPanel.ColumnCount = 4;
            this.QueryTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125F));
            this.QueryTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.QueryTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100F));
            this.QueryTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.QueryTableLayoutPanel.Controls.Add(NewLabel("Server"), 0, 0);
            this.QueryTableLayoutPanel.Controls.Add(this.ServerNameAddressBox, 1, 0);
            this.QueryTableLayoutPanel.Controls.Add(NewLabel("Database"), 0, 1);
            this.QueryTableLayoutPanel.Controls.Add(this.DatabaseNameTextBox, 1, 1);
            this.QueryTableLayoutPanel.Controls.Add(NewLabel("User Name"), 0, 2);
            this.QueryTableLayoutPanel.Controls.Add(this.UserNameTextBox, 1, 2);
            this.QueryTableLayoutPanel.Controls.Add(NewLabel("Password"), 2, 2);
            this.QueryTableLayoutPanel.Controls.Add(this.PasswordTextBox, 3, 2);
            this.QueryTableLayoutPanel.Controls.Add(this.DatabasePollTimersControl, 0, 3);
            this.QueryTableLayoutPanel.Controls.Add(this.QueryConnectionMachineStatusControl, 0, 4);
            this.QueryTableLayoutPanel.SetColumnSpan(this.ServerNameAddressBox, 3);
            this.QueryTableLayoutPanel.SetColumnSpan(this.DatabaseNameTextBox, 3);
            this.QueryTableLayoutPanel.SetColumnSpan(this.DatabasePollTimersControl, 2);
            this.QueryTableLayoutPanel.SetColumnSpan(this.QueryConnectionMachineStatusControl, 4);
            this.QueryTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.QueryTableLayoutPanel.Name = "QueryTableLayoutPanel";
            this.QueryTableLayoutPanel.RowCount = 5;
            this.QueryTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.QueryTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.QueryTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.QueryTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 90F));
            this.QueryTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            // 
            // ServerNameAddressBox, DatabaseNameTextBox, UserNameTextBox, PasswordTextBox
            // 
            this.ServerNameAddressBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ServerNameAddressBox.DoHttp = false;
            this.ServerNameAddressBox.DoFileSystem = false;
            this.ServerNameAddressBox.Multiline = false;
            this.ServerNameAddressBox.Name = "ServerNameAddressBox";
            this.ServerNameAddressBox.TextChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            this.DatabaseNameTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.DatabaseNameTextBox.Name = "DatabaseNameTextBox";
            this.DatabaseNameTextBox.TextChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            this.UserNameTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.UserNameTextBox.Name = "UserNameTextBox";
            this.UserNameTextBox.TextChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            this.PasswordTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.PasswordTextBox.Name = "PasswordTextBox";
            this.PasswordTextBox.UseSystemPasswordChar = true;
            this.PasswordTextBox.TextChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // DatabasePollTimersControl, QueryConnectionMachineStatusControl
            // 
            this.DatabasePollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.DatabasePollTimersControl.Name = "DatabasePollTimersControl";
            this.DatabasePollTimersControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            this.QueryConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.QueryConnectionMachineStatusControl.Name = "QueryConnectionMachineStatusControl";
            this.QueryConnectionMachineStatusControl.ShowUnavailable = false;
            this.QueryConnectionMachineStatusControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // Query 1 - 10 ... 41 - 50 and Threshold Query 1 - 10 ... 41 - 50 tabs, one tag control each
            // 
            for (int i = 0; i < 5; i++)
            {
                string range = string.Format("{0} - {1}", 10 * i + 1, 10 * i + 10);
                this.TagControls[i] = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
                this.ThresholdControls[i] = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
                for (int row = 1; row <= 10; row++)
                {
                    this.TagControls[i].RowLabels.Add("Query " + (10 * i + row));
                    this.ThresholdControls[i].RowLabels.Add("Query " + (10 * i + row));
                }
                this.QueryTabPages[i] = NewTabPage("Query " + range, this.TagControls[i]);
                this.ThresholdTabPages[i] = NewTabPage("Threshold Query " + range, this.ThresholdControls[i]);
                this.TagControls[i].SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
                this.ThresholdControls[i].SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            }
            this.DatabaseTabControl.Controls.AddRange(this.QueryTabPages);
            this.DatabaseTabControl.Controls.AddRange(this.ThresholdTabPages);
            // 
            // DatabaseConfigControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.AutoScrollMinSize = new System.Drawing.Size(500, 510);
            this.Controls.Add(this.DatabaseTabControl);
            this.Margin = new System.Windows.Forms.Padding(0);
            this.Name = GetType().Name;
            this.Size = new System.Drawing.Size(1040, 700);
            this.DatabaseTabControl.ResumeLayout(false);
            this.MachineConnectionTabPage.ResumeLayout(false);
            this.QueryTableLayoutPanel.ResumeLayout(false);
            this.QueryTableLayoutPanel.PerformLayout();
            this.ResumeLayout(false);
        }

        private static System.Windows.Forms.Label NewLabel(string text)
        {
            return new System.Windows.Forms.Label { Text = text, Dock = System.Windows.Forms.DockStyle.Fill, TextAlign = System.Drawing.ContentAlignment.MiddleRight };
        }

        private static System.Windows.Forms.TabPage NewTabPage(string text, System.Windows.Forms.Control content)
        {
            var page = new System.Windows.Forms.TabPage(text) { BackColor = System.Drawing.SystemColors.Control };
            content.Dock = System.Windows.Forms.DockStyle.Fill;
            page.Controls.Add(content);
            return page;
        }

        #endregion

        private System.Windows.Forms.TabControl DatabaseTabControl;
        private System.Windows.Forms.TabPage MachineConnectionTabPage;
        private System.Windows.Forms.TableLayoutPanel QueryTableLayoutPanel;
        private Predator.GUI.PingAddressBox ServerNameAddressBox;
        private System.Windows.Forms.TextBox DatabaseNameTextBox;
        private System.Windows.Forms.TextBox UserNameTextBox;
        private System.Windows.Forms.TextBox PasswordTextBox;
        private Predator.CNCService.Plugins.Standard_GUI.PollTimersControl DatabasePollTimersControl;
        private Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl QueryConnectionMachineStatusControl;
        private System.Windows.Forms.TabPage[] QueryTabPages;
        private System.Windows.Forms.TabPage[] ThresholdTabPages;
        private Predator.CNCService.Plugins.Standard_GUI.TagControl[] TagControls;
        private Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl[] ThresholdControls;
    }
}
