namespace PredatorMDC3GComponent.GUIComponents
{
    partial class MDC3GInputCoilControl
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
            this.MDC3GTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.EnableCheckBox10 = new System.Windows.Forms.CheckBox();
            this.EnableCheckBox9 = new System.Windows.Forms.CheckBox();
            this.EnableCheckBox8 = new System.Windows.Forms.CheckBox();
            this.EnableCheckBox7 = new System.Windows.Forms.CheckBox();
            this.EnableCheckBox6 = new System.Windows.Forms.CheckBox();
            this.EnableCheckBox5 = new System.Windows.Forms.CheckBox();
            this.EnableCheckBox4 = new System.Windows.Forms.CheckBox();
            this.EnableCheckBox3 = new System.Windows.Forms.CheckBox();
            this.EnableCheckBox2 = new System.Windows.Forms.CheckBox();
            this.HighTextBox10 = new Predator.GUI.HighlightTextBox();
            this.HighTextBox9 = new Predator.GUI.HighlightTextBox();
            this.HighTextBox8 = new Predator.GUI.HighlightTextBox();
            this.HighTextBox7 = new Predator.GUI.HighlightTextBox();
            this.HighTextBox6 = new Predator.GUI.HighlightTextBox();
            this.HighTextBox5 = new Predator.GUI.HighlightTextBox();
            this.HighTextBox4 = new Predator.GUI.HighlightTextBox();
            this.HighTextBox3 = new Predator.GUI.HighlightTextBox();
            this.HighTextBox2 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox10 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox7 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox6 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox9 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox8 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox1 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox2 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox3 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox4 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox5 = new Predator.GUI.HighlightTextBox();
            this.EndTitleLabel = new System.Windows.Forms.Label();
            this.HighTextBox1 = new Predator.GUI.HighlightTextBox();
            this.StartTitleLabel = new System.Windows.Forms.Label();
            this.EnableCheckBox1 = new System.Windows.Forms.CheckBox();
            this.EnableCheckBox11 = new System.Windows.Forms.CheckBox();
            this.EnableCheckBox12 = new System.Windows.Forms.CheckBox();
            this.HighTextBox11 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox11 = new Predator.GUI.HighlightTextBox();
            this.HighTextBox12 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox12 = new Predator.GUI.HighlightTextBox();
            this.MDC3GTableLayoutPanel.SuspendLayout();
            this.SuspendLayout();
            // 
            // MDC3GTableLayoutPanel
            // 
            this.MDC3GTableLayoutPanel.ColumnCount = 3;
            this.MDC3GTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125F));
            this.MDC3GTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.MDC3GTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.MDC3GTableLayoutPanel.Controls.Add(this.EnableCheckBox10, 0, 11);
            this.MDC3GTableLayoutPanel.Controls.Add(this.EnableCheckBox9, 0, 10);
            this.MDC3GTableLayoutPanel.Controls.Add(this.EnableCheckBox8, 0, 9);
            this.MDC3GTableLayoutPanel.Controls.Add(this.EnableCheckBox7, 0, 8);
            this.MDC3GTableLayoutPanel.Controls.Add(this.EnableCheckBox6, 0, 7);
            this.MDC3GTableLayoutPanel.Controls.Add(this.EnableCheckBox5, 0, 6);
            this.MDC3GTableLayoutPanel.Controls.Add(this.EnableCheckBox4, 0, 5);
            this.MDC3GTableLayoutPanel.Controls.Add(this.EnableCheckBox3, 0, 4);
            this.MDC3GTableLayoutPanel.Controls.Add(this.EnableCheckBox2, 0, 3);
            this.MDC3GTableLayoutPanel.Controls.Add(this.HighTextBox10, 1, 11);
            this.MDC3GTableLayoutPanel.Controls.Add(this.HighTextBox9, 1, 10);
            this.MDC3GTableLayoutPanel.Controls.Add(this.HighTextBox8, 1, 9);
            this.MDC3GTableLayoutPanel.Controls.Add(this.HighTextBox7, 1, 8);
            this.MDC3GTableLayoutPanel.Controls.Add(this.HighTextBox6, 1, 7);
            this.MDC3GTableLayoutPanel.Controls.Add(this.HighTextBox5, 1, 6);
            this.MDC3GTableLayoutPanel.Controls.Add(this.HighTextBox4, 1, 5);
            this.MDC3GTableLayoutPanel.Controls.Add(this.HighTextBox3, 1, 4);
            this.MDC3GTableLayoutPanel.Controls.Add(this.HighTextBox2, 1, 3);
            this.MDC3GTableLayoutPanel.Controls.Add(this.LowTextBox10, 2, 11);
            this.MDC3GTableLayoutPanel.Controls.Add(this.LowTextBox7, 2, 8);
            this.MDC3GTableLayoutPanel.Controls.Add(this.LowTextBox6, 2, 7);
            this.MDC3GTableLayoutPanel.Controls.Add(this.LowTextBox9, 2, 10);
            this.MDC3GTableLayoutPanel.Controls.Add(this.LowTextBox8, 2, 9);
            this.MDC3GTableLayoutPanel.Controls.Add(this.LowTextBox1, 2, 2);
            this.MDC3GTableLayoutPanel.Controls.Add(this.LowTextBox2, 2, 3);
            this.MDC3GTableLayoutPanel.Controls.Add(this.LowTextBox3, 2, 4);
            this.MDC3GTableLayoutPanel.Controls.Add(this.LowTextBox4, 2, 5);
            this.MDC3GTableLayoutPanel.Controls.Add(this.LowTextBox5, 2, 6);
            this.MDC3GTableLayoutPanel.Controls.Add(this.EndTitleLabel, 2, 1);
            this.MDC3GTableLayoutPanel.Controls.Add(this.HighTextBox1, 1, 2);
            this.MDC3GTableLayoutPanel.Controls.Add(this.StartTitleLabel, 1, 1);
            this.MDC3GTableLayoutPanel.Controls.Add(this.EnableCheckBox1, 0, 2);
            this.MDC3GTableLayoutPanel.Controls.Add(this.EnableCheckBox11, 0, 12);
            this.MDC3GTableLayoutPanel.Controls.Add(this.EnableCheckBox12, 0, 13);
            this.MDC3GTableLayoutPanel.Controls.Add(this.HighTextBox11, 1, 12);
            this.MDC3GTableLayoutPanel.Controls.Add(this.LowTextBox11, 2, 12);
            this.MDC3GTableLayoutPanel.Controls.Add(this.HighTextBox12, 1, 13);
            this.MDC3GTableLayoutPanel.Controls.Add(this.LowTextBox12, 2, 13);
            this.MDC3GTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MDC3GTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.MDC3GTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.MDC3GTableLayoutPanel.Name = "MDC3GTableLayoutPanel";
            this.MDC3GTableLayoutPanel.RowCount = 15;
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.MDC3GTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.MDC3GTableLayoutPanel.Size = new System.Drawing.Size(662, 380);
            this.MDC3GTableLayoutPanel.TabIndex = 0;
            // 
            // EnableCheckBox10
            // 
            this.EnableCheckBox10.AutoSize = true;
            this.EnableCheckBox10.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox10.Location = new System.Drawing.Point(3, 289);
            this.EnableCheckBox10.Name = "EnableCheckBox10";
            this.EnableCheckBox10.Size = new System.Drawing.Size(119, 21);
            this.EnableCheckBox10.TabIndex = 59;
            this.EnableCheckBox10.Text = "10th Input";
            this.EnableCheckBox10.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox10.UseVisualStyleBackColor = true;
            this.EnableCheckBox10.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox9
            // 
            this.EnableCheckBox9.AutoSize = true;
            this.EnableCheckBox9.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox9.Location = new System.Drawing.Point(3, 262);
            this.EnableCheckBox9.Name = "EnableCheckBox9";
            this.EnableCheckBox9.Size = new System.Drawing.Size(119, 21);
            this.EnableCheckBox9.TabIndex = 53;
            this.EnableCheckBox9.Text = "9th Input";
            this.EnableCheckBox9.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox9.UseVisualStyleBackColor = true;
            this.EnableCheckBox9.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox8
            // 
            this.EnableCheckBox8.AutoSize = true;
            this.EnableCheckBox8.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox8.Location = new System.Drawing.Point(3, 235);
            this.EnableCheckBox8.Name = "EnableCheckBox8";
            this.EnableCheckBox8.Size = new System.Drawing.Size(119, 21);
            this.EnableCheckBox8.TabIndex = 47;
            this.EnableCheckBox8.Text = "8th Input";
            this.EnableCheckBox8.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox8.UseVisualStyleBackColor = true;
            this.EnableCheckBox8.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox7
            // 
            this.EnableCheckBox7.AutoSize = true;
            this.EnableCheckBox7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox7.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox7.Location = new System.Drawing.Point(3, 208);
            this.EnableCheckBox7.Name = "EnableCheckBox7";
            this.EnableCheckBox7.Size = new System.Drawing.Size(119, 21);
            this.EnableCheckBox7.TabIndex = 41;
            this.EnableCheckBox7.Text = "7th Input";
            this.EnableCheckBox7.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox7.UseVisualStyleBackColor = true;
            this.EnableCheckBox7.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox6
            // 
            this.EnableCheckBox6.AutoSize = true;
            this.EnableCheckBox6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox6.Location = new System.Drawing.Point(3, 181);
            this.EnableCheckBox6.Name = "EnableCheckBox6";
            this.EnableCheckBox6.Size = new System.Drawing.Size(119, 21);
            this.EnableCheckBox6.TabIndex = 35;
            this.EnableCheckBox6.Text = "6th Input";
            this.EnableCheckBox6.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox6.UseVisualStyleBackColor = true;
            this.EnableCheckBox6.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox5
            // 
            this.EnableCheckBox5.AutoSize = true;
            this.EnableCheckBox5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox5.Location = new System.Drawing.Point(3, 154);
            this.EnableCheckBox5.Name = "EnableCheckBox5";
            this.EnableCheckBox5.Size = new System.Drawing.Size(119, 21);
            this.EnableCheckBox5.TabIndex = 29;
            this.EnableCheckBox5.Text = "5th Input";
            this.EnableCheckBox5.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox5.UseVisualStyleBackColor = true;
            this.EnableCheckBox5.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox4
            // 
            this.EnableCheckBox4.AutoSize = true;
            this.EnableCheckBox4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox4.Location = new System.Drawing.Point(3, 127);
            this.EnableCheckBox4.Name = "EnableCheckBox4";
            this.EnableCheckBox4.Size = new System.Drawing.Size(119, 21);
            this.EnableCheckBox4.TabIndex = 23;
            this.EnableCheckBox4.Text = "4th Input";
            this.EnableCheckBox4.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox4.UseVisualStyleBackColor = true;
            this.EnableCheckBox4.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox3
            // 
            this.EnableCheckBox3.AutoSize = true;
            this.EnableCheckBox3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox3.Location = new System.Drawing.Point(3, 100);
            this.EnableCheckBox3.Name = "EnableCheckBox3";
            this.EnableCheckBox3.Size = new System.Drawing.Size(119, 21);
            this.EnableCheckBox3.TabIndex = 17;
            this.EnableCheckBox3.Text = "3rd Input";
            this.EnableCheckBox3.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox3.UseVisualStyleBackColor = true;
            this.EnableCheckBox3.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox2
            // 
            this.EnableCheckBox2.AutoSize = true;
            this.EnableCheckBox2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox2.Location = new System.Drawing.Point(3, 73);
            this.EnableCheckBox2.Name = "EnableCheckBox2";
            this.EnableCheckBox2.Size = new System.Drawing.Size(119, 21);
            this.EnableCheckBox2.TabIndex = 11;
            this.EnableCheckBox2.Text = "2nd Input";
            this.EnableCheckBox2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox2.UseVisualStyleBackColor = true;
            this.EnableCheckBox2.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // HighTextBox10
            // 
            this.HighTextBox10.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.HighTextBox10.Enabled = false;
            this.HighTextBox10.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.HighTextBox10.Location = new System.Drawing.Point(128, 289);
            this.HighTextBox10.Multiline = false;
            this.HighTextBox10.Name = "HighTextBox10";
            this.HighTextBox10.Size = new System.Drawing.Size(262, 21);
            this.HighTextBox10.TabIndex = 63;
            this.HighTextBox10.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox10.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox9
            // 
            this.HighTextBox9.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.HighTextBox9.Enabled = false;
            this.HighTextBox9.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.HighTextBox9.Location = new System.Drawing.Point(128, 262);
            this.HighTextBox9.Multiline = false;
            this.HighTextBox9.Name = "HighTextBox9";
            this.HighTextBox9.Size = new System.Drawing.Size(262, 21);
            this.HighTextBox9.TabIndex = 57;
            this.HighTextBox9.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox9.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox8
            // 
            this.HighTextBox8.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.HighTextBox8.Enabled = false;
            this.HighTextBox8.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.HighTextBox8.Location = new System.Drawing.Point(128, 235);
            this.HighTextBox8.Multiline = false;
            this.HighTextBox8.Name = "HighTextBox8";
            this.HighTextBox8.Size = new System.Drawing.Size(262, 21);
            this.HighTextBox8.TabIndex = 51;
            this.HighTextBox8.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox8.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox7
            // 
            this.HighTextBox7.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox7.Dock = System.Windows.Forms.DockStyle.Fill;
            this.HighTextBox7.Enabled = false;
            this.HighTextBox7.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.HighTextBox7.Location = new System.Drawing.Point(128, 208);
            this.HighTextBox7.Multiline = false;
            this.HighTextBox7.Name = "HighTextBox7";
            this.HighTextBox7.Size = new System.Drawing.Size(262, 21);
            this.HighTextBox7.TabIndex = 45;
            this.HighTextBox7.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox7.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox6
            // 
            this.HighTextBox6.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.HighTextBox6.Enabled = false;
            this.HighTextBox6.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.HighTextBox6.Location = new System.Drawing.Point(128, 181);
            this.HighTextBox6.Multiline = false;
            this.HighTextBox6.Name = "HighTextBox6";
            this.HighTextBox6.Size = new System.Drawing.Size(262, 21);
            this.HighTextBox6.TabIndex = 39;
            this.HighTextBox6.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox6.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox5
            // 
            this.HighTextBox5.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.HighTextBox5.Enabled = false;
            this.HighTextBox5.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.HighTextBox5.Location = new System.Drawing.Point(128, 154);
            this.HighTextBox5.Multiline = false;
            this.HighTextBox5.Name = "HighTextBox5";
            this.HighTextBox5.Size = new System.Drawing.Size(262, 21);
            this.HighTextBox5.TabIndex = 33;
            this.HighTextBox5.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox5.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox4
            // 
            this.HighTextBox4.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.HighTextBox4.Enabled = false;
            this.HighTextBox4.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.HighTextBox4.Location = new System.Drawing.Point(128, 127);
            this.HighTextBox4.Multiline = false;
            this.HighTextBox4.Name = "HighTextBox4";
            this.HighTextBox4.Size = new System.Drawing.Size(262, 21);
            this.HighTextBox4.TabIndex = 27;
            this.HighTextBox4.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox4.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox3
            // 
            this.HighTextBox3.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.HighTextBox3.Enabled = false;
            this.HighTextBox3.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.HighTextBox3.Location = new System.Drawing.Point(128, 100);
            this.HighTextBox3.Multiline = false;
            this.HighTextBox3.Name = "HighTextBox3";
            this.HighTextBox3.Size = new System.Drawing.Size(262, 21);
            this.HighTextBox3.TabIndex = 21;
            this.HighTextBox3.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox3.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox2
            // 
            this.HighTextBox2.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.HighTextBox2.Enabled = false;
            this.HighTextBox2.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.HighTextBox2.Location = new System.Drawing.Point(128, 73);
            this.HighTextBox2.Multiline = false;
            this.HighTextBox2.Name = "HighTextBox2";
            this.HighTextBox2.Size = new System.Drawing.Size(262, 21);
            this.HighTextBox2.TabIndex = 15;
            this.HighTextBox2.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox2.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox10
            // 
            this.LowTextBox10.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LowTextBox10.Enabled = false;
            this.LowTextBox10.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.LowTextBox10.Location = new System.Drawing.Point(396, 289);
            this.LowTextBox10.Multiline = false;
            this.LowTextBox10.Name = "LowTextBox10";
            this.LowTextBox10.Size = new System.Drawing.Size(263, 21);
            this.LowTextBox10.TabIndex = 64;
            this.LowTextBox10.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox10.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox7
            // 
            this.LowTextBox7.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox7.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LowTextBox7.Enabled = false;
            this.LowTextBox7.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.LowTextBox7.Location = new System.Drawing.Point(396, 208);
            this.LowTextBox7.Multiline = false;
            this.LowTextBox7.Name = "LowTextBox7";
            this.LowTextBox7.Size = new System.Drawing.Size(263, 21);
            this.LowTextBox7.TabIndex = 46;
            this.LowTextBox7.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox7.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox6
            // 
            this.LowTextBox6.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LowTextBox6.Enabled = false;
            this.LowTextBox6.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.LowTextBox6.Location = new System.Drawing.Point(396, 181);
            this.LowTextBox6.Multiline = false;
            this.LowTextBox6.Name = "LowTextBox6";
            this.LowTextBox6.Size = new System.Drawing.Size(263, 21);
            this.LowTextBox6.TabIndex = 40;
            this.LowTextBox6.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox6.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox9
            // 
            this.LowTextBox9.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LowTextBox9.Enabled = false;
            this.LowTextBox9.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.LowTextBox9.Location = new System.Drawing.Point(396, 262);
            this.LowTextBox9.Multiline = false;
            this.LowTextBox9.Name = "LowTextBox9";
            this.LowTextBox9.Size = new System.Drawing.Size(263, 21);
            this.LowTextBox9.TabIndex = 58;
            this.LowTextBox9.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox9.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox8
            // 
            this.LowTextBox8.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LowTextBox8.Enabled = false;
            this.LowTextBox8.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.LowTextBox8.Location = new System.Drawing.Point(396, 235);
            this.LowTextBox8.Multiline = false;
            this.LowTextBox8.Name = "LowTextBox8";
            this.LowTextBox8.Size = new System.Drawing.Size(263, 21);
            this.LowTextBox8.TabIndex = 52;
            this.LowTextBox8.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox8.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox1
            // 
            this.LowTextBox1.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LowTextBox1.Enabled = false;
            this.LowTextBox1.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.LowTextBox1.Location = new System.Drawing.Point(396, 46);
            this.LowTextBox1.Multiline = false;
            this.LowTextBox1.Name = "LowTextBox1";
            this.LowTextBox1.Size = new System.Drawing.Size(263, 21);
            this.LowTextBox1.TabIndex = 10;
            this.LowTextBox1.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox1.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox2
            // 
            this.LowTextBox2.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LowTextBox2.Enabled = false;
            this.LowTextBox2.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.LowTextBox2.Location = new System.Drawing.Point(396, 73);
            this.LowTextBox2.Multiline = false;
            this.LowTextBox2.Name = "LowTextBox2";
            this.LowTextBox2.Size = new System.Drawing.Size(263, 21);
            this.LowTextBox2.TabIndex = 16;
            this.LowTextBox2.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox2.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox3
            // 
            this.LowTextBox3.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LowTextBox3.Enabled = false;
            this.LowTextBox3.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.LowTextBox3.Location = new System.Drawing.Point(396, 100);
            this.LowTextBox3.Multiline = false;
            this.LowTextBox3.Name = "LowTextBox3";
            this.LowTextBox3.Size = new System.Drawing.Size(263, 21);
            this.LowTextBox3.TabIndex = 22;
            this.LowTextBox3.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox3.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox4
            // 
            this.LowTextBox4.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LowTextBox4.Enabled = false;
            this.LowTextBox4.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.LowTextBox4.Location = new System.Drawing.Point(396, 127);
            this.LowTextBox4.Multiline = false;
            this.LowTextBox4.Name = "LowTextBox4";
            this.LowTextBox4.Size = new System.Drawing.Size(263, 21);
            this.LowTextBox4.TabIndex = 28;
            this.LowTextBox4.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox4.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox5
            // 
            this.LowTextBox5.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LowTextBox5.Enabled = false;
            this.LowTextBox5.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.LowTextBox5.Location = new System.Drawing.Point(396, 154);
            this.LowTextBox5.Multiline = false;
            this.LowTextBox5.Name = "LowTextBox5";
            this.LowTextBox5.Size = new System.Drawing.Size(263, 21);
            this.LowTextBox5.TabIndex = 34;
            this.LowTextBox5.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox5.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // EndTitleLabel
            // 
            this.EndTitleLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EndTitleLabel.Location = new System.Drawing.Point(396, 20);
            this.EndTitleLabel.Name = "EndTitleLabel";
            this.EndTitleLabel.Size = new System.Drawing.Size(263, 23);
            this.EndTitleLabel.TabIndex = 4;
            this.EndTitleLabel.Text = "End";
            this.EndTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // HighTextBox1
            // 
            this.HighTextBox1.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.HighTextBox1.Enabled = false;
            this.HighTextBox1.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.HighTextBox1.Location = new System.Drawing.Point(128, 46);
            this.HighTextBox1.Multiline = false;
            this.HighTextBox1.Name = "HighTextBox1";
            this.HighTextBox1.Size = new System.Drawing.Size(262, 21);
            this.HighTextBox1.TabIndex = 9;
            this.HighTextBox1.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox1.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // StartTitleLabel
            // 
            this.StartTitleLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.StartTitleLabel.Location = new System.Drawing.Point(128, 20);
            this.StartTitleLabel.Name = "StartTitleLabel";
            this.StartTitleLabel.Size = new System.Drawing.Size(262, 23);
            this.StartTitleLabel.TabIndex = 3;
            this.StartTitleLabel.Text = "Start";
            this.StartTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // EnableCheckBox1
            // 
            this.EnableCheckBox1.AutoSize = true;
            this.EnableCheckBox1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox1.Location = new System.Drawing.Point(3, 46);
            this.EnableCheckBox1.Name = "EnableCheckBox1";
            this.EnableCheckBox1.Size = new System.Drawing.Size(119, 21);
            this.EnableCheckBox1.TabIndex = 5;
            this.EnableCheckBox1.Text = "1st Input";
            this.EnableCheckBox1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox1.UseVisualStyleBackColor = true;
            this.EnableCheckBox1.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox11
            // 
            this.EnableCheckBox11.AutoSize = true;
            this.EnableCheckBox11.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox11.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox11.Location = new System.Drawing.Point(3, 316);
            this.EnableCheckBox11.Name = "EnableCheckBox11";
            this.EnableCheckBox11.Size = new System.Drawing.Size(119, 21);
            this.EnableCheckBox11.TabIndex = 65;
            this.EnableCheckBox11.Text = "11th Input";
            this.EnableCheckBox11.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox11.UseVisualStyleBackColor = true;
            this.EnableCheckBox11.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox12
            // 
            this.EnableCheckBox12.AutoSize = true;
            this.EnableCheckBox12.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox12.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox12.Location = new System.Drawing.Point(3, 343);
            this.EnableCheckBox12.Name = "EnableCheckBox12";
            this.EnableCheckBox12.Size = new System.Drawing.Size(119, 21);
            this.EnableCheckBox12.TabIndex = 66;
            this.EnableCheckBox12.Text = "12th Input";
            this.EnableCheckBox12.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox12.UseVisualStyleBackColor = true;
            this.EnableCheckBox12.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // HighTextBox11
            // 
            this.HighTextBox11.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox11.Dock = System.Windows.Forms.DockStyle.Fill;
            this.HighTextBox11.Enabled = false;
            this.HighTextBox11.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.HighTextBox11.Location = new System.Drawing.Point(128, 316);
            this.HighTextBox11.Multiline = false;
            this.HighTextBox11.Name = "HighTextBox11";
            this.HighTextBox11.Size = new System.Drawing.Size(262, 21);
            this.HighTextBox11.TabIndex = 67;
            this.HighTextBox11.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox11.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox11
            // 
            this.LowTextBox11.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox11.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LowTextBox11.Enabled = false;
            this.LowTextBox11.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.LowTextBox11.Location = new System.Drawing.Point(396, 316);
            this.LowTextBox11.Multiline = false;
            this.LowTextBox11.Name = "LowTextBox11";
            this.LowTextBox11.Size = new System.Drawing.Size(263, 21);
            this.LowTextBox11.TabIndex = 68;
            this.LowTextBox11.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox11.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox12
            // 
            this.HighTextBox12.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox12.Dock = System.Windows.Forms.DockStyle.Fill;
            this.HighTextBox12.Enabled = false;
            this.HighTextBox12.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.HighTextBox12.Location = new System.Drawing.Point(128, 343);
            this.HighTextBox12.Multiline = false;
            this.HighTextBox12.Name = "HighTextBox12";
            this.HighTextBox12.Size = new System.Drawing.Size(262, 21);
            this.HighTextBox12.TabIndex = 69;
            this.HighTextBox12.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox12.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox12
            // 
            this.LowTextBox12.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox12.Dock = System.Windows.Forms.DockStyle.Fill;
            this.LowTextBox12.Enabled = false;
            this.LowTextBox12.HighlightTexts.AddRange(new string[] {
            "\\Value",
            "\\10",
            "\\13",
            "\\Delta",
            "\\High1",
            "\\Low1",
            "\\High2",
            "\\Low2",
            "\\High",
            "\\Low"});
            this.LowTextBox12.Location = new System.Drawing.Point(396, 343);
            this.LowTextBox12.Multiline = false;
            this.LowTextBox12.Name = "LowTextBox12";
            this.LowTextBox12.Size = new System.Drawing.Size(263, 21);
            this.LowTextBox12.TabIndex = 70;
            this.LowTextBox12.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox12.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // MDC3GInputCoilControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.Controls.Add(this.MDC3GTableLayoutPanel);
            this.Name = "MDC3GInputCoilControl";
            this.Size = new System.Drawing.Size(662, 380);
            this.MDC3GTableLayoutPanel.ResumeLayout(false);
            this.MDC3GTableLayoutPanel.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel MDC3GTableLayoutPanel;
        private Predator.GUI.HighlightTextBox LowTextBox10;
        private Predator.GUI.HighlightTextBox LowTextBox7;
        private Predator.GUI.HighlightTextBox LowTextBox6;
        private Predator.GUI.HighlightTextBox LowTextBox9;
        private Predator.GUI.HighlightTextBox LowTextBox8;
        private Predator.GUI.HighlightTextBox LowTextBox1;
        private Predator.GUI.HighlightTextBox LowTextBox2;
        private Predator.GUI.HighlightTextBox LowTextBox3;
        private Predator.GUI.HighlightTextBox LowTextBox4;
        private Predator.GUI.HighlightTextBox LowTextBox5;
        private System.Windows.Forms.Label EndTitleLabel;
        private Predator.GUI.HighlightTextBox HighTextBox1;
        private Predator.GUI.HighlightTextBox HighTextBox2;
        private Predator.GUI.HighlightTextBox HighTextBox3;
        private Predator.GUI.HighlightTextBox HighTextBox4;
        private Predator.GUI.HighlightTextBox HighTextBox5;
        private Predator.GUI.HighlightTextBox HighTextBox6;
        private Predator.GUI.HighlightTextBox HighTextBox7;
        private Predator.GUI.HighlightTextBox HighTextBox8;
        private Predator.GUI.HighlightTextBox HighTextBox9;
        private Predator.GUI.HighlightTextBox HighTextBox10;
        private System.Windows.Forms.Label StartTitleLabel;
        private System.Windows.Forms.CheckBox EnableCheckBox1;
        private System.Windows.Forms.CheckBox EnableCheckBox10;
        private System.Windows.Forms.CheckBox EnableCheckBox9;
        private System.Windows.Forms.CheckBox EnableCheckBox8;
        private System.Windows.Forms.CheckBox EnableCheckBox7;
        private System.Windows.Forms.CheckBox EnableCheckBox6;
        private System.Windows.Forms.CheckBox EnableCheckBox5;
        private System.Windows.Forms.CheckBox EnableCheckBox4;
        private System.Windows.Forms.CheckBox EnableCheckBox3;
        private System.Windows.Forms.CheckBox EnableCheckBox2;
        private System.Windows.Forms.CheckBox EnableCheckBox11;
        private System.Windows.Forms.CheckBox EnableCheckBox12;
        private Predator.GUI.HighlightTextBox HighTextBox11;
        private Predator.GUI.HighlightTextBox LowTextBox11;
        private Predator.GUI.HighlightTextBox HighTextBox12;
        private Predator.GUI.HighlightTextBox LowTextBox12;
    }
}
