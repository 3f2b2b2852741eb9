namespace ModBusComponent.GUIComponents
{
    partial class ModBusRegisterControl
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
            this.ModBusTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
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
            this.AddressNumericUpDown10 = new System.Windows.Forms.NumericUpDown();
            this.AddressNumericUpDown7 = new System.Windows.Forms.NumericUpDown();
            this.AddressNumericUpDown6 = new System.Windows.Forms.NumericUpDown();
            this.AddressNumericUpDown9 = new System.Windows.Forms.NumericUpDown();
            this.AddressNumericUpDown8 = new System.Windows.Forms.NumericUpDown();
            this.label24 = new System.Windows.Forms.Label();
            this.AddressNumericUpDown1 = new System.Windows.Forms.NumericUpDown();
            this.AddressNumericUpDown2 = new System.Windows.Forms.NumericUpDown();
            this.AddressNumericUpDown3 = new System.Windows.Forms.NumericUpDown();
            this.AddressNumericUpDown4 = new System.Windows.Forms.NumericUpDown();
            this.AddressNumericUpDown5 = new System.Windows.Forms.NumericUpDown();
            this.LowTextBox1 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox2 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox3 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox4 = new Predator.GUI.HighlightTextBox();
            this.LowTextBox5 = new Predator.GUI.HighlightTextBox();
            this.EndTitleLabel = new System.Windows.Forms.Label();
            this.HighTextBox1 = new Predator.GUI.HighlightTextBox();
            this.StartTitleLabel = new System.Windows.Forms.Label();
            this.EnableCheckBox1 = new System.Windows.Forms.CheckBox();
            this.ReadTypeLabel = new System.Windows.Forms.Label();
            this.ReadTypeComboBox1 = new System.Windows.Forms.ComboBox();
            this.ReadTypeComboBox2 = new System.Windows.Forms.ComboBox();
            this.ReadTypeComboBox3 = new System.Windows.Forms.ComboBox();
            this.ReadTypeComboBox4 = new System.Windows.Forms.ComboBox();
            this.ReadTypeComboBox5 = new System.Windows.Forms.ComboBox();
            this.ReadTypeComboBox6 = new System.Windows.Forms.ComboBox();
            this.ReadTypeComboBox7 = new System.Windows.Forms.ComboBox();
            this.ReadTypeComboBox8 = new System.Windows.Forms.ComboBox();
            this.ReadTypeComboBox9 = new System.Windows.Forms.ComboBox();
            this.ReadTypeComboBox10 = new System.Windows.Forms.ComboBox();
            this.ModBusTableLayoutPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown5)).BeginInit();
            this.SuspendLayout();
            // 
            // ModBusTableLayoutPanel
            // 
            this.ModBusTableLayoutPanel.ColumnCount = 5;
            this.ModBusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250F));
            this.ModBusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160F));
            this.ModBusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160F));
            this.ModBusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.ModBusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox10, 0, 11);
            this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox9, 0, 10);
            this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox8, 0, 9);
            this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox7, 0, 8);
            this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox6, 0, 7);
            this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox5, 0, 6);
            this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox4, 0, 5);
            this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox3, 0, 4);
            this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox2, 0, 3);
            this.ModBusTableLayoutPanel.Controls.Add(this.HighTextBox10, 3, 11);
            this.ModBusTableLayoutPanel.Controls.Add(this.HighTextBox9, 3, 10);
            this.ModBusTableLayoutPanel.Controls.Add(this.HighTextBox8, 3, 9);
            this.ModBusTableLayoutPanel.Controls.Add(this.HighTextBox7, 3, 8);
            this.ModBusTableLayoutPanel.Controls.Add(this.HighTextBox6, 3, 7);
            this.ModBusTableLayoutPanel.Controls.Add(this.HighTextBox5, 3, 6);
            this.ModBusTableLayoutPanel.Controls.Add(this.HighTextBox4, 3, 5);
            this.ModBusTableLayoutPanel.Controls.Add(this.HighTextBox3, 3, 4);
            this.ModBusTableLayoutPanel.Controls.Add(this.HighTextBox2, 3, 3);
            this.ModBusTableLayoutPanel.Controls.Add(this.LowTextBox10, 4, 11);
            this.ModBusTableLayoutPanel.Controls.Add(this.LowTextBox7, 4, 8);
            this.ModBusTableLayoutPanel.Controls.Add(this.LowTextBox6, 4, 7);
            this.ModBusTableLayoutPanel.Controls.Add(this.LowTextBox9, 4, 10);
            this.ModBusTableLayoutPanel.Controls.Add(this.LowTextBox8, 4, 9);
            this.ModBusTableLayoutPanel.Controls.Add(this.AddressNumericUpDown10, 1, 11);
            this.ModBusTableLayoutPanel.Controls.Add(this.AddressNumericUpDown7, 1, 8);
            this.ModBusTableLayoutPanel.Controls.Add(this.AddressNumericUpDown6, 1, 7);
            this.ModBusTableLayoutPanel.Controls.Add(this.AddressNumericUpDown9, 1, 10);
            this.ModBusTableLayoutPanel.Controls.Add(this.AddressNumericUpDown8, 1, 9);
            this.ModBusTableLayoutPanel.Controls.Add(this.label24, 1, 1);
            this.ModBusTableLayoutPanel.Controls.Add(this.AddressNumericUpDown1, 1, 2);
            this.ModBusTableLayoutPanel.Controls.Add(this.AddressNumericUpDown2, 1, 3);
            this.ModBusTableLayoutPanel.Controls.Add(this.AddressNumericUpDown3, 1, 4);
            this.ModBusTableLayoutPanel.Controls.Add(this.AddressNumericUpDown4, 1, 5);
            this.ModBusTableLayoutPanel.Controls.Add(this.AddressNumericUpDown5, 1, 6);
            this.ModBusTableLayoutPanel.Controls.Add(this.LowTextBox1, 4, 2);
            this.ModBusTableLayoutPanel.Controls.Add(this.LowTextBox2, 4, 3);
            this.ModBusTableLayoutPanel.Controls.Add(this.LowTextBox3, 4, 4);
            this.ModBusTableLayoutPanel.Controls.Add(this.LowTextBox4, 4, 5);
            this.ModBusTableLayoutPanel.Controls.Add(this.LowTextBox5, 4, 6);
            this.ModBusTableLayoutPanel.Controls.Add(this.EndTitleLabel, 4, 1);
            this.ModBusTableLayoutPanel.Controls.Add(this.HighTextBox1, 3, 2);
            this.ModBusTableLayoutPanel.Controls.Add(this.StartTitleLabel, 3, 1);
            this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox1, 0, 2);
            this.ModBusTableLayoutPanel.Controls.Add(this.ReadTypeLabel, 2, 1);
            this.ModBusTableLayoutPanel.Controls.Add(this.ReadTypeComboBox1, 2, 2);
            this.ModBusTableLayoutPanel.Controls.Add(this.ReadTypeComboBox2, 2, 3);
            this.ModBusTableLayoutPanel.Controls.Add(this.ReadTypeComboBox3, 2, 4);
            this.ModBusTableLayoutPanel.Controls.Add(this.ReadTypeComboBox4, 2, 5);
            this.ModBusTableLayoutPanel.Controls.Add(this.ReadTypeComboBox5, 2, 6);
            this.ModBusTableLayoutPanel.Controls.Add(this.ReadTypeComboBox6, 2, 7);
            this.ModBusTableLayoutPanel.Controls.Add(this.ReadTypeComboBox7, 2, 8);
            this.ModBusTableLayoutPanel.Controls.Add(this.ReadTypeComboBox8, 2, 9);
            this.ModBusTableLayoutPanel.Controls.Add(this.ReadTypeComboBox9, 2, 10);
            this.ModBusTableLayoutPanel.Controls.Add(this.ReadTypeComboBox10, 2, 11);
            this.ModBusTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ModBusTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.ModBusTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.ModBusTableLayoutPanel.Name = "ModBusTableLayoutPanel";
            this.ModBusTableLayoutPanel.RowCount = 13;
            this.ModBusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40F));
            this.ModBusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.ModBusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.ModBusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.ModBusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.ModBusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.ModBusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.ModBusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.ModBusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.ModBusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.ModBusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.ModBusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.ModBusTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40F));
            this.ModBusTableLayoutPanel.Size = new System.Drawing.Size(1324, 523);
            this.ModBusTableLayoutPanel.TabIndex = 0;
            // 
            // EnableCheckBox10
            // 
            this.EnableCheckBox10.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox10.Location = new System.Drawing.Point(3, 444);
            this.EnableCheckBox10.Name = "EnableCheckBox10";
            this.EnableCheckBox10.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.EnableCheckBox10.Size = new System.Drawing.Size(244, 33);
            this.EnableCheckBox10.TabIndex = 59;
            this.EnableCheckBox10.Text = "10th Inputs";
            this.EnableCheckBox10.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox10.UseVisualStyleBackColor = true;
            this.EnableCheckBox10.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox9
            // 
            this.EnableCheckBox9.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox9.Location = new System.Drawing.Point(3, 405);
            this.EnableCheckBox9.Name = "EnableCheckBox9";
            this.EnableCheckBox9.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.EnableCheckBox9.Size = new System.Drawing.Size(244, 33);
            this.EnableCheckBox9.TabIndex = 53;
            this.EnableCheckBox9.Text = "9th Inputs";
            this.EnableCheckBox9.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox9.UseVisualStyleBackColor = true;
            this.EnableCheckBox9.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox8
            // 
            this.EnableCheckBox8.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox8.Location = new System.Drawing.Point(3, 366);
            this.EnableCheckBox8.Name = "EnableCheckBox8";
            this.EnableCheckBox8.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.EnableCheckBox8.Size = new System.Drawing.Size(244, 33);
            this.EnableCheckBox8.TabIndex = 47;
            this.EnableCheckBox8.Text = "8th Inputs";
            this.EnableCheckBox8.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox8.UseVisualStyleBackColor = true;
            this.EnableCheckBox8.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox7
            // 
            this.EnableCheckBox7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox7.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox7.Location = new System.Drawing.Point(3, 327);
            this.EnableCheckBox7.Name = "EnableCheckBox7";
            this.EnableCheckBox7.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.EnableCheckBox7.Size = new System.Drawing.Size(244, 33);
            this.EnableCheckBox7.TabIndex = 41;
            this.EnableCheckBox7.Text = "7th Inputs";
            this.EnableCheckBox7.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox7.UseVisualStyleBackColor = true;
            this.EnableCheckBox7.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox6
            // 
            this.EnableCheckBox6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox6.Location = new System.Drawing.Point(3, 288);
            this.EnableCheckBox6.Name = "EnableCheckBox6";
            this.EnableCheckBox6.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.EnableCheckBox6.Size = new System.Drawing.Size(244, 33);
            this.EnableCheckBox6.TabIndex = 35;
            this.EnableCheckBox6.Text = "6th Inputs";
            this.EnableCheckBox6.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox6.UseVisualStyleBackColor = true;
            this.EnableCheckBox6.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox5
            // 
            this.EnableCheckBox5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox5.Location = new System.Drawing.Point(3, 249);
            this.EnableCheckBox5.Name = "EnableCheckBox5";
            this.EnableCheckBox5.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.EnableCheckBox5.Size = new System.Drawing.Size(244, 33);
            this.EnableCheckBox5.TabIndex = 29;
            this.EnableCheckBox5.Text = "5th Inputs";
            this.EnableCheckBox5.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox5.UseVisualStyleBackColor = true;
            this.EnableCheckBox5.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox4
            // 
            this.EnableCheckBox4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox4.Location = new System.Drawing.Point(3, 210);
            this.EnableCheckBox4.Name = "EnableCheckBox4";
            this.EnableCheckBox4.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.EnableCheckBox4.Size = new System.Drawing.Size(244, 33);
            this.EnableCheckBox4.TabIndex = 23;
            this.EnableCheckBox4.Text = "4th Inputs";
            this.EnableCheckBox4.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox4.UseVisualStyleBackColor = true;
            this.EnableCheckBox4.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox3
            // 
            this.EnableCheckBox3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox3.Location = new System.Drawing.Point(3, 171);
            this.EnableCheckBox3.Name = "EnableCheckBox3";
            this.EnableCheckBox3.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.EnableCheckBox3.Size = new System.Drawing.Size(244, 33);
            this.EnableCheckBox3.TabIndex = 17;
            this.EnableCheckBox3.Text = "3rd Inputs";
            this.EnableCheckBox3.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox3.UseVisualStyleBackColor = true;
            this.EnableCheckBox3.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // EnableCheckBox2
            // 
            this.EnableCheckBox2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox2.Location = new System.Drawing.Point(3, 132);
            this.EnableCheckBox2.Name = "EnableCheckBox2";
            this.EnableCheckBox2.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.EnableCheckBox2.Size = new System.Drawing.Size(244, 33);
            this.EnableCheckBox2.TabIndex = 11;
            this.EnableCheckBox2.Text = "2nd Inputs";
            this.EnableCheckBox2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox2.UseVisualStyleBackColor = true;
            this.EnableCheckBox2.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // HighTextBox10
            // 
            this.HighTextBox10.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox10.AutoSize = true;
            this.HighTextBox10.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.HighTextBox10.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
            this.HighTextBox10.Location = new System.Drawing.Point(573, 444);
            this.HighTextBox10.Multiline = false;
            this.HighTextBox10.Name = "HighTextBox10";
            this.HighTextBox10.Size = new System.Drawing.Size(371, 33);
            this.HighTextBox10.TabIndex = 63;
            this.HighTextBox10.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox10.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox9
            // 
            this.HighTextBox9.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox9.AutoSize = true;
            this.HighTextBox9.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.HighTextBox9.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
            this.HighTextBox9.Location = new System.Drawing.Point(573, 405);
            this.HighTextBox9.Multiline = false;
            this.HighTextBox9.Name = "HighTextBox9";
            this.HighTextBox9.Size = new System.Drawing.Size(371, 33);
            this.HighTextBox9.TabIndex = 57;
            this.HighTextBox9.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox9.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox8
            // 
            this.HighTextBox8.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox8.AutoSize = true;
            this.HighTextBox8.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.HighTextBox8.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
            this.HighTextBox8.Location = new System.Drawing.Point(573, 366);
            this.HighTextBox8.Multiline = false;
            this.HighTextBox8.Name = "HighTextBox8";
            this.HighTextBox8.Size = new System.Drawing.Size(371, 33);
            this.HighTextBox8.TabIndex = 51;
            this.HighTextBox8.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox8.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox7
            // 
            this.HighTextBox7.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox7.AutoSize = true;
            this.HighTextBox7.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.HighTextBox7.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
            this.HighTextBox7.Location = new System.Drawing.Point(573, 327);
            this.HighTextBox7.Multiline = false;
            this.HighTextBox7.Name = "HighTextBox7";
            this.HighTextBox7.Size = new System.Drawing.Size(371, 33);
            this.HighTextBox7.TabIndex = 45;
            this.HighTextBox7.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox7.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox6
            // 
            this.HighTextBox6.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox6.AutoSize = true;
            this.HighTextBox6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.HighTextBox6.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
            this.HighTextBox6.Location = new System.Drawing.Point(573, 288);
            this.HighTextBox6.Multiline = false;
            this.HighTextBox6.Name = "HighTextBox6";
            this.HighTextBox6.Size = new System.Drawing.Size(371, 33);
            this.HighTextBox6.TabIndex = 39;
            this.HighTextBox6.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox6.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox5
            // 
            this.HighTextBox5.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox5.AutoSize = true;
            this.HighTextBox5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.HighTextBox5.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
            this.HighTextBox5.Location = new System.Drawing.Point(573, 249);
            this.HighTextBox5.Multiline = false;
            this.HighTextBox5.Name = "HighTextBox5";
            this.HighTextBox5.Size = new System.Drawing.Size(371, 33);
            this.HighTextBox5.TabIndex = 33;
            this.HighTextBox5.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox5.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox4
            // 
            this.HighTextBox4.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox4.AutoSize = true;
            this.HighTextBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.HighTextBox4.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
            this.HighTextBox4.Location = new System.Drawing.Point(573, 210);
            this.HighTextBox4.Multiline = false;
            this.HighTextBox4.Name = "HighTextBox4";
            this.HighTextBox4.Size = new System.Drawing.Size(371, 33);
            this.HighTextBox4.TabIndex = 27;
            this.HighTextBox4.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox4.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox3
            // 
            this.HighTextBox3.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox3.AutoSize = true;
            this.HighTextBox3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.HighTextBox3.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
            this.HighTextBox3.Location = new System.Drawing.Point(573, 171);
            this.HighTextBox3.Multiline = false;
            this.HighTextBox3.Name = "HighTextBox3";
            this.HighTextBox3.Size = new System.Drawing.Size(371, 33);
            this.HighTextBox3.TabIndex = 21;
            this.HighTextBox3.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox3.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // HighTextBox2
            // 
            this.HighTextBox2.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox2.AutoSize = true;
            this.HighTextBox2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.HighTextBox2.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
            this.HighTextBox2.Location = new System.Drawing.Point(573, 132);
            this.HighTextBox2.Multiline = false;
            this.HighTextBox2.Name = "HighTextBox2";
            this.HighTextBox2.Size = new System.Drawing.Size(371, 33);
            this.HighTextBox2.TabIndex = 15;
            this.HighTextBox2.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox2.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox10
            // 
            this.LowTextBox10.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox10.AutoSize = true;
            this.LowTextBox10.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.LowTextBox10.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
            this.LowTextBox10.Location = new System.Drawing.Point(950, 444);
            this.LowTextBox10.Multiline = false;
            this.LowTextBox10.Name = "LowTextBox10";
            this.LowTextBox10.Size = new System.Drawing.Size(371, 33);
            this.LowTextBox10.TabIndex = 64;
            this.LowTextBox10.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox10.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox7
            // 
            this.LowTextBox7.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox7.AutoSize = true;
            this.LowTextBox7.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.LowTextBox7.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
            this.LowTextBox7.Location = new System.Drawing.Point(950, 327);
            this.LowTextBox7.Multiline = false;
            this.LowTextBox7.Name = "LowTextBox7";
            this.LowTextBox7.Size = new System.Drawing.Size(371, 33);
            this.LowTextBox7.TabIndex = 46;
            this.LowTextBox7.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox7.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox6
            // 
            this.LowTextBox6.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox6.AutoSize = true;
            this.LowTextBox6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.LowTextBox6.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
            this.LowTextBox6.Location = new System.Drawing.Point(950, 288);
            this.LowTextBox6.Multiline = false;
            this.LowTextBox6.Name = "LowTextBox6";
            this.LowTextBox6.Size = new System.Drawing.Size(371, 33);
            this.LowTextBox6.TabIndex = 40;
            this.LowTextBox6.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox6.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox9
            // 
            this.LowTextBox9.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox9.AutoSize = true;
            this.LowTextBox9.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.LowTextBox9.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
            this.LowTextBox9.Location = new System.Drawing.Point(950, 405);
            this.LowTextBox9.Multiline = false;
            this.LowTextBox9.Name = "LowTextBox9";
            this.LowTextBox9.Size = new System.Drawing.Size(371, 33);
            this.LowTextBox9.TabIndex = 58;
            this.LowTextBox9.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox9.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox8
            // 
            this.LowTextBox8.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox8.AutoSize = true;
            this.LowTextBox8.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.LowTextBox8.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
            this.LowTextBox8.Location = new System.Drawing.Point(950, 366);
            this.LowTextBox8.Multiline = false;
            this.LowTextBox8.Name = "LowTextBox8";
            this.LowTextBox8.Size = new System.Drawing.Size(371, 33);
            this.LowTextBox8.TabIndex = 52;
            this.LowTextBox8.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox8.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // AddressNumericUpDown10
            // 
            this.AddressNumericUpDown10.AutoSize = true;
            this.AddressNumericUpDown10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AddressNumericUpDown10.Enabled = false;
            this.AddressNumericUpDown10.Location = new System.Drawing.Point(253, 444);
            this.AddressNumericUpDown10.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
            this.AddressNumericUpDown10.Name = "AddressNumericUpDown10";
            this.AddressNumericUpDown10.Size = new System.Drawing.Size(154, 31);
            this.AddressNumericUpDown10.TabIndex = 61;
            this.AddressNumericUpDown10.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // AddressNumericUpDown7
            // 
            this.AddressNumericUpDown7.AutoSize = true;
            this.AddressNumericUpDown7.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AddressNumericUpDown7.Enabled = false;
            this.AddressNumericUpDown7.Location = new System.Drawing.Point(253, 327);
            this.AddressNumericUpDown7.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
            this.AddressNumericUpDown7.Name = "AddressNumericUpDown7";
            this.AddressNumericUpDown7.Size = new System.Drawing.Size(154, 31);
            this.AddressNumericUpDown7.TabIndex = 43;
            this.AddressNumericUpDown7.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // AddressNumericUpDown6
            // 
            this.AddressNumericUpDown6.AutoSize = true;
            this.AddressNumericUpDown6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AddressNumericUpDown6.Enabled = false;
            this.AddressNumericUpDown6.Location = new System.Drawing.Point(253, 288);
            this.AddressNumericUpDown6.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
            this.AddressNumericUpDown6.Name = "AddressNumericUpDown6";
            this.AddressNumericUpDown6.Size = new System.Drawing.Size(154, 31);
            this.AddressNumericUpDown6.TabIndex = 37;
            this.AddressNumericUpDown6.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // AddressNumericUpDown9
            // 
            this.AddressNumericUpDown9.AutoSize = true;
            this.AddressNumericUpDown9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AddressNumericUpDown9.Enabled = false;
            this.AddressNumericUpDown9.Location = new System.Drawing.Point(253, 405);
            this.AddressNumericUpDown9.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
            this.AddressNumericUpDown9.Name = "AddressNumericUpDown9";
            this.AddressNumericUpDown9.Size = new System.Drawing.Size(154, 31);
            this.AddressNumericUpDown9.TabIndex = 55;
            this.AddressNumericUpDown9.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // AddressNumericUpDown8
            // 
            this.AddressNumericUpDown8.AutoSize = true;
            this.AddressNumericUpDown8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AddressNumericUpDown8.Enabled = false;
            this.AddressNumericUpDown8.Location = new System.Drawing.Point(253, 366);
            this.AddressNumericUpDown8.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
            this.AddressNumericUpDown8.Name = "AddressNumericUpDown8";
            this.AddressNumericUpDown8.Size = new System.Drawing.Size(154, 31);
            this.AddressNumericUpDown8.TabIndex = 49;
            this.AddressNumericUpDown8.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // label24
            // 
            this.label24.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label24.Location = new System.Drawing.Point(256, 40);
            this.label24.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.label24.Name = "label24";
            this.label24.Size = new System.Drawing.Size(148, 50);
            this.label24.TabIndex = 1;
            this.label24.Text = "Address";
            this.label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // AddressNumericUpDown1
            // 
            this.AddressNumericUpDown1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AddressNumericUpDown1.Enabled = false;
            this.AddressNumericUpDown1.Location = new System.Drawing.Point(253, 93);
            this.AddressNumericUpDown1.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
            this.AddressNumericUpDown1.Name = "AddressNumericUpDown1";
            this.AddressNumericUpDown1.Size = new System.Drawing.Size(154, 31);
            this.AddressNumericUpDown1.TabIndex = 7;
            this.AddressNumericUpDown1.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // AddressNumericUpDown2
            // 
            this.AddressNumericUpDown2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AddressNumericUpDown2.Enabled = false;
            this.AddressNumericUpDown2.Location = new System.Drawing.Point(253, 132);
            this.AddressNumericUpDown2.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
            this.AddressNumericUpDown2.Name = "AddressNumericUpDown2";
            this.AddressNumericUpDown2.Size = new System.Drawing.Size(154, 31);
            this.AddressNumericUpDown2.TabIndex = 13;
            this.AddressNumericUpDown2.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // AddressNumericUpDown3
            // 
            this.AddressNumericUpDown3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AddressNumericUpDown3.Enabled = false;
            this.AddressNumericUpDown3.Location = new System.Drawing.Point(253, 171);
            this.AddressNumericUpDown3.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
            this.AddressNumericUpDown3.Name = "AddressNumericUpDown3";
            this.AddressNumericUpDown3.Size = new System.Drawing.Size(154, 31);
            this.AddressNumericUpDown3.TabIndex = 19;
            this.AddressNumericUpDown3.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // AddressNumericUpDown4
            // 
            this.AddressNumericUpDown4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AddressNumericUpDown4.Enabled = false;
            this.AddressNumericUpDown4.Location = new System.Drawing.Point(253, 210);
            this.AddressNumericUpDown4.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
            this.AddressNumericUpDown4.Name = "AddressNumericUpDown4";
            this.AddressNumericUpDown4.Size = new System.Drawing.Size(154, 31);
            this.AddressNumericUpDown4.TabIndex = 25;
            this.AddressNumericUpDown4.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // AddressNumericUpDown5
            // 
            this.AddressNumericUpDown5.AutoSize = true;
            this.AddressNumericUpDown5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.AddressNumericUpDown5.Enabled = false;
            this.AddressNumericUpDown5.Location = new System.Drawing.Point(253, 249);
            this.AddressNumericUpDown5.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
            this.AddressNumericUpDown5.Name = "AddressNumericUpDown5";
            this.AddressNumericUpDown5.Size = new System.Drawing.Size(154, 31);
            this.AddressNumericUpDown5.TabIndex = 31;
            this.AddressNumericUpDown5.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // LowTextBox1
            // 
            this.LowTextBox1.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox1.AutoSize = true;
            this.LowTextBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.LowTextBox1.Location = new System.Drawing.Point(950, 93);
            this.LowTextBox1.Multiline = false;
            this.LowTextBox1.Name = "LowTextBox1";
            this.LowTextBox1.Size = new System.Drawing.Size(371, 33);
            this.LowTextBox1.TabIndex = 10;
            this.LowTextBox1.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox1.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox2
            // 
            this.LowTextBox2.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox2.AutoSize = true;
            this.LowTextBox2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.LowTextBox2.Location = new System.Drawing.Point(950, 132);
            this.LowTextBox2.Multiline = false;
            this.LowTextBox2.Name = "LowTextBox2";
            this.LowTextBox2.Size = new System.Drawing.Size(371, 33);
            this.LowTextBox2.TabIndex = 16;
            this.LowTextBox2.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox2.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox3
            // 
            this.LowTextBox3.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox3.AutoSize = true;
            this.LowTextBox3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.LowTextBox3.Location = new System.Drawing.Point(950, 171);
            this.LowTextBox3.Multiline = false;
            this.LowTextBox3.Name = "LowTextBox3";
            this.LowTextBox3.Size = new System.Drawing.Size(371, 33);
            this.LowTextBox3.TabIndex = 22;
            this.LowTextBox3.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox3.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox4
            // 
            this.LowTextBox4.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox4.AutoSize = true;
            this.LowTextBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.LowTextBox4.Location = new System.Drawing.Point(950, 210);
            this.LowTextBox4.Multiline = false;
            this.LowTextBox4.Name = "LowTextBox4";
            this.LowTextBox4.Size = new System.Drawing.Size(371, 33);
            this.LowTextBox4.TabIndex = 28;
            this.LowTextBox4.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox4.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // LowTextBox5
            // 
            this.LowTextBox5.AutoHighlightColor = System.Drawing.Color.Blue;
            this.LowTextBox5.AutoSize = true;
            this.LowTextBox5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.LowTextBox5.Location = new System.Drawing.Point(950, 249);
            this.LowTextBox5.Multiline = false;
            this.LowTextBox5.Name = "LowTextBox5";
            this.LowTextBox5.Size = new System.Drawing.Size(371, 33);
            this.LowTextBox5.TabIndex = 34;
            this.LowTextBox5.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.LowTextBox5.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // EndTitleLabel
            // 
            this.EndTitleLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EndTitleLabel.Location = new System.Drawing.Point(953, 40);
            this.EndTitleLabel.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.EndTitleLabel.Name = "EndTitleLabel";
            this.EndTitleLabel.Size = new System.Drawing.Size(365, 50);
            this.EndTitleLabel.TabIndex = 4;
            this.EndTitleLabel.Text = "End";
            this.EndTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // HighTextBox1
            // 
            this.HighTextBox1.AutoHighlightColor = System.Drawing.Color.Blue;
            this.HighTextBox1.AutoSize = true;
            this.HighTextBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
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
            this.HighTextBox1.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
            this.HighTextBox1.Location = new System.Drawing.Point(573, 93);
            this.HighTextBox1.Multiline = false;
            this.HighTextBox1.Name = "HighTextBox1";
            this.HighTextBox1.Size = new System.Drawing.Size(371, 33);
            this.HighTextBox1.TabIndex = 9;
            this.HighTextBox1.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
            this.HighTextBox1.TextChanged += new System.EventHandler(this.Any_TextChanged);
            // 
            // StartTitleLabel
            // 
            this.StartTitleLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.StartTitleLabel.Location = new System.Drawing.Point(576, 40);
            this.StartTitleLabel.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.StartTitleLabel.Name = "StartTitleLabel";
            this.StartTitleLabel.Size = new System.Drawing.Size(365, 50);
            this.StartTitleLabel.TabIndex = 3;
            this.StartTitleLabel.Text = "Start";
            this.StartTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // EnableCheckBox1
            // 
            this.EnableCheckBox1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.EnableCheckBox1.Location = new System.Drawing.Point(3, 93);
            this.EnableCheckBox1.Name = "EnableCheckBox1";
            this.EnableCheckBox1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.EnableCheckBox1.Size = new System.Drawing.Size(244, 33);
            this.EnableCheckBox1.TabIndex = 5;
            this.EnableCheckBox1.Text = "1st Inputs";
            this.EnableCheckBox1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            this.EnableCheckBox1.UseVisualStyleBackColor = true;
            this.EnableCheckBox1.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // ReadTypeLabel
            // 
            this.ReadTypeLabel.AutoSize = true;
            this.ReadTypeLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ReadTypeLabel.Location = new System.Drawing.Point(416, 40);
            this.ReadTypeLabel.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
            this.ReadTypeLabel.Name = "ReadTypeLabel";
            this.ReadTypeLabel.Size = new System.Drawing.Size(148, 50);
            this.ReadTypeLabel.TabIndex = 65;
            this.ReadTypeLabel.Text = "Read Type";
            this.ReadTypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.ReadTypeLabel.Visible = false;
            // 
            // ReadTypeComboBox1
            // 
            this.ReadTypeComboBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ReadTypeComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ReadTypeComboBox1.Enabled = false;
            this.ReadTypeComboBox1.FormattingEnabled = true;
            this.ReadTypeComboBox1.Items.AddRange(new object[] {
            "C String HL",
            "C String LH",
            "Float HL",
            "Float LH",
            "Float HLR",
            "Float LHR",
            "Double HL",
            "Double LH",
            "Low Byte",
            "High Byte",
            "Word",
            "Double Word"});
            this.ReadTypeComboBox1.Location = new System.Drawing.Point(413, 93);
            this.ReadTypeComboBox1.Name = "ReadTypeComboBox1";
            this.ReadTypeComboBox1.Size = new System.Drawing.Size(154, 33);
            this.ReadTypeComboBox1.TabIndex = 66;
            this.ReadTypeComboBox1.Visible = false;
            this.ReadTypeComboBox1.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // ReadTypeComboBox2
            // 
            this.ReadTypeComboBox2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ReadTypeComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ReadTypeComboBox2.Enabled = false;
            this.ReadTypeComboBox2.FormattingEnabled = true;
            this.ReadTypeComboBox2.Items.AddRange(new object[] {
            "C String HL",
            "C String LH",
            "Float HL",
            "Float LH",
            "Float HLR",
            "Float LHR",
            "Double HL",
            "Double LH",
            "Low Byte",
            "High Byte",
            "Word",
            "Double Word"});
            this.ReadTypeComboBox2.Location = new System.Drawing.Point(413, 132);
            this.ReadTypeComboBox2.Name = "ReadTypeComboBox2";
            this.ReadTypeComboBox2.Size = new System.Drawing.Size(154, 33);
            this.ReadTypeComboBox2.TabIndex = 67;
            this.ReadTypeComboBox2.Visible = false;
            this.ReadTypeComboBox2.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // ReadTypeComboBox3
            // 
            this.ReadTypeComboBox3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ReadTypeComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ReadTypeComboBox3.Enabled = false;
            this.ReadTypeComboBox3.FormattingEnabled = true;
            this.ReadTypeComboBox3.Items.AddRange(new object[] {
            "C String HL",
            "C String LH",
            "Float HL",
            "Float LH",
            "Float HLR",
            "Float LHR",
            "Double HL",
            "Double LH",
            "Low Byte",
            "High Byte",
            "Word",
            "Double Word"});
            this.ReadTypeComboBox3.Location = new System.Drawing.Point(413, 171);
            this.ReadTypeComboBox3.Name = "ReadTypeComboBox3";
            this.ReadTypeComboBox3.Size = new System.Drawing.Size(154, 33);
            this.ReadTypeComboBox3.TabIndex = 68;
            this.ReadTypeComboBox3.Visible = false;
            this.ReadTypeComboBox3.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // ReadTypeComboBox4
            // 
            this.ReadTypeComboBox4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ReadTypeComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ReadTypeComboBox4.Enabled = false;
            this.ReadTypeComboBox4.FormattingEnabled = true;
            this.ReadTypeComboBox4.Items.AddRange(new object[] {
            "C String HL",
            "C String LH",
            "Float HL",
            "Float LH",
            "Float HLR",
            "Float LHR",
            "Double HL",
            "Double LH",
            "Low Byte",
            "High Byte",
            "Word",
            "Double Word"});
            this.ReadTypeComboBox4.Location = new System.Drawing.Point(413, 210);
            this.ReadTypeComboBox4.Name = "ReadTypeComboBox4";
            this.ReadTypeComboBox4.Size = new System.Drawing.Size(154, 33);
            this.ReadTypeComboBox4.TabIndex = 69;
            this.ReadTypeComboBox4.Visible = false;
            this.ReadTypeComboBox4.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // ReadTypeComboBox5
            // 
            this.ReadTypeComboBox5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ReadTypeComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ReadTypeComboBox5.Enabled = false;
            this.ReadTypeComboBox5.FormattingEnabled = true;
            this.ReadTypeComboBox5.Items.AddRange(new object[] {
            "C String HL",
            "C String LH",
            "Float HL",
            "Float LH",
            "Float HLR",
            "Float LHR",
            "Double HL",
            "Double LH",
            "Low Byte",
            "High Byte",
            "Word",
            "Double Word"});
            this.ReadTypeComboBox5.Location = new System.Drawing.Point(413, 249);
            this.ReadTypeComboBox5.Name = "ReadTypeComboBox5";
            this.ReadTypeComboBox5.Size = new System.Drawing.Size(154, 33);
            this.ReadTypeComboBox5.TabIndex = 70;
            this.ReadTypeComboBox5.Visible = false;
            this.ReadTypeComboBox5.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // ReadTypeComboBox6
            // 
            this.ReadTypeComboBox6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ReadTypeComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ReadTypeComboBox6.Enabled = false;
            this.ReadTypeComboBox6.FormattingEnabled = true;
            this.ReadTypeComboBox6.Items.AddRange(new object[] {
            "C String HL",
            "C String LH",
            "Float HL",
            "Float LH",
            "Float HLR",
            "Float LHR",
            "Double HL",
            "Double LH",
            "Low Byte",
            "High Byte",
            "Word",
            "Double Word"});
            this.ReadTypeComboBox6.Location = new System.Drawing.Point(413, 288);
            this.ReadTypeComboBox6.Name = "ReadTypeComboBox6";
            this.ReadTypeComboBox6.Size = new System.Drawing.Size(154, 33);
            this.ReadTypeComboBox6.TabIndex = 71;
            this.ReadTypeComboBox6.Visible = false;
            this.ReadTypeComboBox6.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // ReadTypeComboBox7
            // 
            this.ReadTypeComboBox7.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ReadTypeComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ReadTypeComboBox7.Enabled = false;
            this.ReadTypeComboBox7.FormattingEnabled = true;
            this.ReadTypeComboBox7.Items.AddRange(new object[] {
            "C String HL",
            "C String LH",
            "Float HL",
            "Float LH",
            "Float HLR",
            "Float LHR",
            "Double HL",
            "Double LH",
            "Low Byte",
            "High Byte",
            "Word",
            "Double Word"});
            this.ReadTypeComboBox7.Location = new System.Drawing.Point(413, 327);
            this.ReadTypeComboBox7.Name = "ReadTypeComboBox7";
            this.ReadTypeComboBox7.Size = new System.Drawing.Size(154, 33);
            this.ReadTypeComboBox7.TabIndex = 72;
            this.ReadTypeComboBox7.Visible = false;
            this.ReadTypeComboBox7.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // ReadTypeComboBox8
            // 
            this.ReadTypeComboBox8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ReadTypeComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ReadTypeComboBox8.Enabled = false;
            this.ReadTypeComboBox8.FormattingEnabled = true;
            this.ReadTypeComboBox8.Items.AddRange(new object[] {
            "C String HL",
            "C String LH",
            "Float HL",
            "Float LH",
            "Float HLR",
            "Float LHR",
            "Double HL",
            "Double LH",
            "Low Byte",
            "High Byte",
            "Word",
            "Double Word"});
            this.ReadTypeComboBox8.Location = new System.Drawing.Point(413, 366);
            this.ReadTypeComboBox8.Name = "ReadTypeComboBox8";
            this.ReadTypeComboBox8.Size = new System.Drawing.Size(154, 33);
            this.ReadTypeComboBox8.TabIndex = 73;
            this.ReadTypeComboBox8.Visible = false;
            this.ReadTypeComboBox8.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // ReadTypeComboBox9
            // 
            this.ReadTypeComboBox9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ReadTypeComboBox9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ReadTypeComboBox9.Enabled = false;
            this.ReadTypeComboBox9.FormattingEnabled = true;
            this.ReadTypeComboBox9.Items.AddRange(new object[] {
            "C String HL",
            "C String LH",
            "Float HL",
            "Float LH",
            "Float HLR",
            "Float LHR",
            "Double HL",
            "Double LH",
            "Low Byte",
            "High Byte",
            "Word",
            "Double Word"});
            this.ReadTypeComboBox9.Location = new System.Drawing.Point(413, 405);
            this.ReadTypeComboBox9.Name = "ReadTypeComboBox9";
            this.ReadTypeComboBox9.Size = new System.Drawing.Size(154, 33);
            this.ReadTypeComboBox9.TabIndex = 74;
            this.ReadTypeComboBox9.Visible = false;
            this.ReadTypeComboBox9.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // ReadTypeComboBox10
            // 
            this.ReadTypeComboBox10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ReadTypeComboBox10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ReadTypeComboBox10.Enabled = false;
            this.ReadTypeComboBox10.FormattingEnabled = true;
            this.ReadTypeComboBox10.Items.AddRange(new object[] {
            "C String HL",
            "C String LH",
            "Float HL",
            "Float LH",
            "Float HLR",
            "Float LHR",
            "Double HL",
            "Double LH",
            "Low Byte",
            "High Byte",
            "Word",
            "Double Word"});
            this.ReadTypeComboBox10.Location = new System.Drawing.Point(413, 444);
            this.ReadTypeComboBox10.Name = "ReadTypeComboBox10";
            this.ReadTypeComboBox10.Size = new System.Drawing.Size(154, 33);
            this.ReadTypeComboBox10.TabIndex = 75;
            this.ReadTypeComboBox10.Visible = false;
            this.ReadTypeComboBox10.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
            // 
            // ModBusRegisterControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(192F, 192F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.Controls.Add(this.ModBusTableLayoutPanel);
            this.Margin = new System.Windows.Forms.Padding(6);
            this.Name = "ModBusRegisterControl";
            this.Size = new System.Drawing.Size(1324, 523);
            this.ModBusTableLayoutPanel.ResumeLayout(false);
            this.ModBusTableLayoutPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.AddressNumericUpDown5)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel ModBusTableLayoutPanel;
        private Predator.GUI.HighlightTextBox LowTextBox10;
        private System.Windows.Forms.NumericUpDown AddressNumericUpDown10;
        private System.Windows.Forms.NumericUpDown AddressNumericUpDown7;
        private System.Windows.Forms.NumericUpDown AddressNumericUpDown6;
        private System.Windows.Forms.NumericUpDown AddressNumericUpDown9;
        private System.Windows.Forms.NumericUpDown AddressNumericUpDown8;
        private System.Windows.Forms.Label label24;
        private System.Windows.Forms.NumericUpDown AddressNumericUpDown1;
        private System.Windows.Forms.NumericUpDown AddressNumericUpDown2;
        private System.Windows.Forms.NumericUpDown AddressNumericUpDown3;
        private System.Windows.Forms.NumericUpDown AddressNumericUpDown4;
        private System.Windows.Forms.NumericUpDown AddressNumericUpDown5;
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
        private System.Windows.Forms.Label ReadTypeLabel;
        private System.Windows.Forms.ComboBox ReadTypeComboBox1;
        private System.Windows.Forms.ComboBox ReadTypeComboBox2;
        private System.Windows.Forms.ComboBox ReadTypeComboBox3;
        private System.Windows.Forms.ComboBox ReadTypeComboBox4;
        private System.Windows.Forms.ComboBox ReadTypeComboBox5;
        private System.Windows.Forms.ComboBox ReadTypeComboBox6;
        private System.Windows.Forms.ComboBox ReadTypeComboBox7;
        private System.Windows.Forms.ComboBox ReadTypeComboBox8;
        private System.Windows.Forms.ComboBox ReadTypeComboBox9;
        private System.Windows.Forms.ComboBox ReadTypeComboBox10;
    }
}
