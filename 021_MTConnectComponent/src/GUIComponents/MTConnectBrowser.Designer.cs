namespace MTConnectComponent.GUIComponents
{
    partial class MTConnectBrowser
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.MTConnectBrowserTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.label1 = new System.Windows.Forms.Label();
            this.MachinePingAddressBox = new Predator.GUI.PingAddressBox();
            this.AcceptButton = new System.Windows.Forms.Button();
            this.CancelButton = new System.Windows.Forms.Button();
            this.MachineListView = new System.Windows.Forms.ListView();
            this.MTConnectBrowserTableLayoutPanel.SuspendLayout();
            this.SuspendLayout();
            // 
            // MTConnectBrowserTableLayoutPanel
            // 
            this.MTConnectBrowserTableLayoutPanel.ColumnCount = 4;
            this.MTConnectBrowserTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.MTConnectBrowserTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.MTConnectBrowserTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.MTConnectBrowserTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.MTConnectBrowserTableLayoutPanel.Controls.Add(this.label1, 0, 0);
            this.MTConnectBrowserTableLayoutPanel.Controls.Add(this.MachinePingAddressBox, 1, 0);
            this.MTConnectBrowserTableLayoutPanel.Controls.Add(this.AcceptButton, 3, 2);
            this.MTConnectBrowserTableLayoutPanel.Controls.Add(this.CancelButton, 2, 2);
            this.MTConnectBrowserTableLayoutPanel.Controls.Add(this.MachineListView, 0, 1);
            this.MTConnectBrowserTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MTConnectBrowserTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.MTConnectBrowserTableLayoutPanel.Name = "MTConnectBrowserTableLayoutPanel";
            this.MTConnectBrowserTableLayoutPanel.RowCount = 3;
            this.MTConnectBrowserTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MTConnectBrowserTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.MTConnectBrowserTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MTConnectBrowserTableLayoutPanel.Size = new System.Drawing.Size(604, 267);
            this.MTConnectBrowserTableLayoutPanel.TabIndex = 0;
            // 
            // label1
            // 
            this.label1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(3, 3);
            this.label1.Margin = new System.Windows.Forms.Padding(3);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(48, 13);
            this.label1.TabIndex = 0;
            this.label1.Text = "Address:";
            // 
            // MachinePingAddressBox
            // 
            this.MTConnectBrowserTableLayoutPanel.SetColumnSpan(this.MachinePingAddressBox, 3);
            this.MachinePingAddressBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachinePingAddressBox.DoPing = false;
            this.MachinePingAddressBox.Location = new System.Drawing.Point(57, 3);
            this.MachinePingAddressBox.Name = "MachinePingAddressBox";
            this.MachinePingAddressBox.Size = new System.Drawing.Size(544, 20);
            this.MachinePingAddressBox.TabIndex = 1;
            this.MachinePingAddressBox.DoneTyping += new Predator.GUI.PingAddressBox.DoneTypingEventHandler(this.MachinePingAddressBox_DoneTyping);
            // 
            // AcceptButton
            // 
            this.AcceptButton.Enabled = false;
            this.AcceptButton.Location = new System.Drawing.Point(526, 236);
            this.AcceptButton.Name = "AcceptButton";
            this.AcceptButton.Size = new System.Drawing.Size(75, 28);
            this.AcceptButton.TabIndex = 2;
            this.AcceptButton.Text = "Accept";
            this.AcceptButton.UseVisualStyleBackColor = true;
            this.AcceptButton.Click += new System.EventHandler(this.AcceptButton_Click);
            // 
            // CancelButton
            // 
            this.CancelButton.Dock = System.Windows.Forms.DockStyle.Fill;
            this.CancelButton.Location = new System.Drawing.Point(445, 236);
            this.CancelButton.Name = "CancelButton";
            this.CancelButton.Size = new System.Drawing.Size(75, 28);
            this.CancelButton.TabIndex = 3;
            this.CancelButton.Text = "Cancel";
            this.CancelButton.UseVisualStyleBackColor = true;
            this.CancelButton.Click += new System.EventHandler(this.CancelButton_Click);
            // 
            // MachineListView
            // 
            this.MTConnectBrowserTableLayoutPanel.SetColumnSpan(this.MachineListView, 4);
            this.MachineListView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineListView.Location = new System.Drawing.Point(3, 29);
            this.MachineListView.Name = "MachineListView";
            this.MachineListView.Size = new System.Drawing.Size(598, 201);
            this.MachineListView.TabIndex = 4;
            this.MachineListView.UseCompatibleStateImageBehavior = false;
            this.MachineListView.View = System.Windows.Forms.View.List;
            this.MachineListView.SelectedIndexChanged += new System.EventHandler(this.MachineListView_SelectedIndexChanged);
            // 
            // MTConnectBrowser
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(604, 267);
            this.ControlBox = false;
            this.Controls.Add(this.MTConnectBrowserTableLayoutPanel);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "MTConnectBrowser";
            this.ShowIcon = false;
            this.Text = "MTConnect Browser";
            this.Load += new System.EventHandler(this.MTConnectBrowser_Load);
            this.MTConnectBrowserTableLayoutPanel.ResumeLayout(false);
            this.MTConnectBrowserTableLayoutPanel.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel MTConnectBrowserTableLayoutPanel;
        private System.Windows.Forms.Label label1;
        private Predator.GUI.PingAddressBox MachinePingAddressBox;
        private System.Windows.Forms.Button AcceptButton;
        private System.Windows.Forms.Button CancelButton;
        private System.Windows.Forms.ListView MachineListView;
    }
}
