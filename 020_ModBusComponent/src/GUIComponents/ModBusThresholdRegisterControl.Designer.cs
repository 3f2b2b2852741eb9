namespace ModBusComponent.GUIComponents
{
	partial class ModBusThresholdRegisterControl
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
			this.OutputTextBox10 = new Predator.GUI.HighlightTextBox();
			this.OutputTextBox9 = new Predator.GUI.HighlightTextBox();
			this.OutputTextBox8 = new Predator.GUI.HighlightTextBox();
			this.OutputTextBox7 = new Predator.GUI.HighlightTextBox();
			this.OutputTextBox6 = new Predator.GUI.HighlightTextBox();
			this.OutputTextBox5 = new Predator.GUI.HighlightTextBox();
			this.OutputTextBox4 = new Predator.GUI.HighlightTextBox();
			this.OutputTextBox3 = new Predator.GUI.HighlightTextBox();
			this.OutputTextBox2 = new Predator.GUI.HighlightTextBox();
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
			this.ThresholdPercentLabel = new System.Windows.Forms.Label();
			this.OutputTextBox1 = new Predator.GUI.HighlightTextBox();
			this.OutputTitleLabel = new System.Windows.Forms.Label();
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
			this.ThresholdNumericUpDown2 = new System.Windows.Forms.NumericUpDown();
			this.ThresholdNumericUpDown3 = new System.Windows.Forms.NumericUpDown();
			this.ThresholdNumericUpDown4 = new System.Windows.Forms.NumericUpDown();
			this.ThresholdNumericUpDown5 = new System.Windows.Forms.NumericUpDown();
			this.ThresholdNumericUpDown6 = new System.Windows.Forms.NumericUpDown();
			this.ThresholdNumericUpDown7 = new System.Windows.Forms.NumericUpDown();
			this.ThresholdNumericUpDown8 = new System.Windows.Forms.NumericUpDown();
			this.ThresholdNumericUpDown9 = new System.Windows.Forms.NumericUpDown();
			this.ThresholdNumericUpDown10 = new System.Windows.Forms.NumericUpDown();
			this.ThresholdNumericUpDown1 = new System.Windows.Forms.NumericUpDown();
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
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown2)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown3)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown4)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown5)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown6)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown7)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown8)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown9)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown10)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown1)).BeginInit();
			this.SuspendLayout();
			// 
			// ModBusTableLayoutPanel
			// 
			this.ModBusTableLayoutPanel.ColumnCount = 5;
			this.ModBusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 250F));
			this.ModBusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160F));
			this.ModBusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160F));
			this.ModBusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
			this.ModBusTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox10, 0, 11);
			this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox9, 0, 10);
			this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox8, 0, 9);
			this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox7, 0, 8);
			this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox6, 0, 7);
			this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox5, 0, 6);
			this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox4, 0, 5);
			this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox3, 0, 4);
			this.ModBusTableLayoutPanel.Controls.Add(this.EnableCheckBox2, 0, 3);
			this.ModBusTableLayoutPanel.Controls.Add(this.OutputTextBox10, 3, 11);
			this.ModBusTableLayoutPanel.Controls.Add(this.OutputTextBox9, 3, 10);
			this.ModBusTableLayoutPanel.Controls.Add(this.OutputTextBox8, 3, 9);
			this.ModBusTableLayoutPanel.Controls.Add(this.OutputTextBox7, 3, 8);
			this.ModBusTableLayoutPanel.Controls.Add(this.OutputTextBox6, 3, 7);
			this.ModBusTableLayoutPanel.Controls.Add(this.OutputTextBox5, 3, 6);
			this.ModBusTableLayoutPanel.Controls.Add(this.OutputTextBox4, 3, 5);
			this.ModBusTableLayoutPanel.Controls.Add(this.OutputTextBox3, 3, 4);
			this.ModBusTableLayoutPanel.Controls.Add(this.OutputTextBox2, 3, 3);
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
			this.ModBusTableLayoutPanel.Controls.Add(this.ThresholdPercentLabel, 4, 1);
			this.ModBusTableLayoutPanel.Controls.Add(this.OutputTextBox1, 3, 2);
			this.ModBusTableLayoutPanel.Controls.Add(this.OutputTitleLabel, 3, 1);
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
			this.ModBusTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown2, 4, 3);
			this.ModBusTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown3, 4, 4);
			this.ModBusTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown4, 4, 5);
			this.ModBusTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown5, 4, 6);
			this.ModBusTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown6, 4, 7);
			this.ModBusTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown7, 4, 8);
			this.ModBusTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown8, 4, 9);
			this.ModBusTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown9, 4, 10);
			this.ModBusTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown10, 4, 11);
			this.ModBusTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown1, 4, 2);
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
			this.ModBusTableLayoutPanel.Size = new System.Drawing.Size(1044, 828);
			this.ModBusTableLayoutPanel.TabIndex = 0;
			// 
			// EnableCheckBox10
			// 
			this.EnableCheckBox10.AutoSize = true;
			this.EnableCheckBox10.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EnableCheckBox10.Location = new System.Drawing.Point(6, 501);
			this.EnableCheckBox10.Margin = new System.Windows.Forms.Padding(6);
			this.EnableCheckBox10.Name = "EnableCheckBox10";
			this.EnableCheckBox10.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.EnableCheckBox10.Size = new System.Drawing.Size(238, 33);
			this.EnableCheckBox10.TabIndex = 59;
			this.EnableCheckBox10.Text = "10th Input";
			this.EnableCheckBox10.UseVisualStyleBackColor = true;
			this.EnableCheckBox10.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// EnableCheckBox9
			// 
			this.EnableCheckBox9.AutoSize = true;
			this.EnableCheckBox9.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EnableCheckBox9.Location = new System.Drawing.Point(6, 456);
			this.EnableCheckBox9.Margin = new System.Windows.Forms.Padding(6);
			this.EnableCheckBox9.Name = "EnableCheckBox9";
			this.EnableCheckBox9.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.EnableCheckBox9.Size = new System.Drawing.Size(238, 33);
			this.EnableCheckBox9.TabIndex = 53;
			this.EnableCheckBox9.Text = "9th Input";
			this.EnableCheckBox9.UseVisualStyleBackColor = true;
			this.EnableCheckBox9.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// EnableCheckBox8
			// 
			this.EnableCheckBox8.AutoSize = true;
			this.EnableCheckBox8.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EnableCheckBox8.Location = new System.Drawing.Point(6, 411);
			this.EnableCheckBox8.Margin = new System.Windows.Forms.Padding(6);
			this.EnableCheckBox8.Name = "EnableCheckBox8";
			this.EnableCheckBox8.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.EnableCheckBox8.Size = new System.Drawing.Size(238, 33);
			this.EnableCheckBox8.TabIndex = 47;
			this.EnableCheckBox8.Text = "8th Input";
			this.EnableCheckBox8.UseVisualStyleBackColor = true;
			this.EnableCheckBox8.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// EnableCheckBox7
			// 
			this.EnableCheckBox7.AutoSize = true;
			this.EnableCheckBox7.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EnableCheckBox7.Location = new System.Drawing.Point(6, 366);
			this.EnableCheckBox7.Margin = new System.Windows.Forms.Padding(6);
			this.EnableCheckBox7.Name = "EnableCheckBox7";
			this.EnableCheckBox7.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.EnableCheckBox7.Size = new System.Drawing.Size(238, 33);
			this.EnableCheckBox7.TabIndex = 41;
			this.EnableCheckBox7.Text = "7th Input";
			this.EnableCheckBox7.UseVisualStyleBackColor = true;
			this.EnableCheckBox7.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// EnableCheckBox6
			// 
			this.EnableCheckBox6.AutoSize = true;
			this.EnableCheckBox6.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EnableCheckBox6.Location = new System.Drawing.Point(6, 321);
			this.EnableCheckBox6.Margin = new System.Windows.Forms.Padding(6);
			this.EnableCheckBox6.Name = "EnableCheckBox6";
			this.EnableCheckBox6.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.EnableCheckBox6.Size = new System.Drawing.Size(238, 33);
			this.EnableCheckBox6.TabIndex = 35;
			this.EnableCheckBox6.Text = "6th Input";
			this.EnableCheckBox6.UseVisualStyleBackColor = true;
			this.EnableCheckBox6.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// EnableCheckBox5
			// 
			this.EnableCheckBox5.AutoSize = true;
			this.EnableCheckBox5.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EnableCheckBox5.Location = new System.Drawing.Point(6, 276);
			this.EnableCheckBox5.Margin = new System.Windows.Forms.Padding(6);
			this.EnableCheckBox5.Name = "EnableCheckBox5";
			this.EnableCheckBox5.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.EnableCheckBox5.Size = new System.Drawing.Size(238, 33);
			this.EnableCheckBox5.TabIndex = 29;
			this.EnableCheckBox5.Text = "5th Input";
			this.EnableCheckBox5.UseVisualStyleBackColor = true;
			this.EnableCheckBox5.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// EnableCheckBox4
			// 
			this.EnableCheckBox4.AutoSize = true;
			this.EnableCheckBox4.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EnableCheckBox4.Location = new System.Drawing.Point(6, 231);
			this.EnableCheckBox4.Margin = new System.Windows.Forms.Padding(6);
			this.EnableCheckBox4.Name = "EnableCheckBox4";
			this.EnableCheckBox4.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.EnableCheckBox4.Size = new System.Drawing.Size(238, 33);
			this.EnableCheckBox4.TabIndex = 23;
			this.EnableCheckBox4.Text = "4th Input";
			this.EnableCheckBox4.UseVisualStyleBackColor = true;
			this.EnableCheckBox4.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// EnableCheckBox3
			// 
			this.EnableCheckBox3.AutoSize = true;
			this.EnableCheckBox3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EnableCheckBox3.Location = new System.Drawing.Point(6, 186);
			this.EnableCheckBox3.Margin = new System.Windows.Forms.Padding(6);
			this.EnableCheckBox3.Name = "EnableCheckBox3";
			this.EnableCheckBox3.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.EnableCheckBox3.Size = new System.Drawing.Size(238, 33);
			this.EnableCheckBox3.TabIndex = 17;
			this.EnableCheckBox3.Text = "3rd Input";
			this.EnableCheckBox3.UseVisualStyleBackColor = true;
			this.EnableCheckBox3.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// EnableCheckBox2
			// 
			this.EnableCheckBox2.AutoSize = true;
			this.EnableCheckBox2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EnableCheckBox2.Location = new System.Drawing.Point(6, 141);
			this.EnableCheckBox2.Margin = new System.Windows.Forms.Padding(6);
			this.EnableCheckBox2.Name = "EnableCheckBox2";
			this.EnableCheckBox2.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.EnableCheckBox2.Size = new System.Drawing.Size(238, 33);
			this.EnableCheckBox2.TabIndex = 11;
			this.EnableCheckBox2.Text = "2nd Input";
			this.EnableCheckBox2.UseVisualStyleBackColor = true;
			this.EnableCheckBox2.CheckedChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// OutputTextBox10
			// 
			this.OutputTextBox10.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox10.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox10.Enabled = false;
			this.OutputTextBox10.HighlightTexts.AddRange(new string[] {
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
			this.OutputTextBox10.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox10.Location = new System.Drawing.Point(576, 501);
			this.OutputTextBox10.Margin = new System.Windows.Forms.Padding(6);
			this.OutputTextBox10.Multiline = false;
			this.OutputTextBox10.Name = "OutputTextBox10";
			this.OutputTextBox10.Size = new System.Drawing.Size(233, 33);
			this.OutputTextBox10.TabIndex = 63;
			this.OutputTextBox10.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
			this.OutputTextBox10.TextChanged += new System.EventHandler(this.Any_TextChanged);
			// 
			// OutputTextBox9
			// 
			this.OutputTextBox9.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox9.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox9.Enabled = false;
			this.OutputTextBox9.HighlightTexts.AddRange(new string[] {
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
			this.OutputTextBox9.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox9.Location = new System.Drawing.Point(576, 456);
			this.OutputTextBox9.Margin = new System.Windows.Forms.Padding(6);
			this.OutputTextBox9.Multiline = false;
			this.OutputTextBox9.Name = "OutputTextBox9";
			this.OutputTextBox9.Size = new System.Drawing.Size(233, 33);
			this.OutputTextBox9.TabIndex = 57;
			this.OutputTextBox9.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
			this.OutputTextBox9.TextChanged += new System.EventHandler(this.Any_TextChanged);
			// 
			// OutputTextBox8
			// 
			this.OutputTextBox8.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox8.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox8.Enabled = false;
			this.OutputTextBox8.HighlightTexts.AddRange(new string[] {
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
			this.OutputTextBox8.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox8.Location = new System.Drawing.Point(576, 411);
			this.OutputTextBox8.Margin = new System.Windows.Forms.Padding(6);
			this.OutputTextBox8.Multiline = false;
			this.OutputTextBox8.Name = "OutputTextBox8";
			this.OutputTextBox8.Size = new System.Drawing.Size(233, 33);
			this.OutputTextBox8.TabIndex = 51;
			this.OutputTextBox8.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
			this.OutputTextBox8.TextChanged += new System.EventHandler(this.Any_TextChanged);
			// 
			// OutputTextBox7
			// 
			this.OutputTextBox7.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox7.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox7.Enabled = false;
			this.OutputTextBox7.HighlightTexts.AddRange(new string[] {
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
			this.OutputTextBox7.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox7.Location = new System.Drawing.Point(576, 366);
			this.OutputTextBox7.Margin = new System.Windows.Forms.Padding(6);
			this.OutputTextBox7.Multiline = false;
			this.OutputTextBox7.Name = "OutputTextBox7";
			this.OutputTextBox7.Size = new System.Drawing.Size(233, 33);
			this.OutputTextBox7.TabIndex = 45;
			this.OutputTextBox7.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
			this.OutputTextBox7.TextChanged += new System.EventHandler(this.Any_TextChanged);
			// 
			// OutputTextBox6
			// 
			this.OutputTextBox6.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox6.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox6.Enabled = false;
			this.OutputTextBox6.HighlightTexts.AddRange(new string[] {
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
			this.OutputTextBox6.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox6.Location = new System.Drawing.Point(576, 321);
			this.OutputTextBox6.Margin = new System.Windows.Forms.Padding(6);
			this.OutputTextBox6.Multiline = false;
			this.OutputTextBox6.Name = "OutputTextBox6";
			this.OutputTextBox6.Size = new System.Drawing.Size(233, 33);
			this.OutputTextBox6.TabIndex = 39;
			this.OutputTextBox6.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
			this.OutputTextBox6.TextChanged += new System.EventHandler(this.Any_TextChanged);
			// 
			// OutputTextBox5
			// 
			this.OutputTextBox5.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox5.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox5.Enabled = false;
			this.OutputTextBox5.HighlightTexts.AddRange(new string[] {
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
			this.OutputTextBox5.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox5.Location = new System.Drawing.Point(576, 276);
			this.OutputTextBox5.Margin = new System.Windows.Forms.Padding(6);
			this.OutputTextBox5.Multiline = false;
			this.OutputTextBox5.Name = "OutputTextBox5";
			this.OutputTextBox5.Size = new System.Drawing.Size(233, 33);
			this.OutputTextBox5.TabIndex = 33;
			this.OutputTextBox5.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
			this.OutputTextBox5.TextChanged += new System.EventHandler(this.Any_TextChanged);
			// 
			// OutputTextBox4
			// 
			this.OutputTextBox4.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox4.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox4.Enabled = false;
			this.OutputTextBox4.HighlightTexts.AddRange(new string[] {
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
			this.OutputTextBox4.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox4.Location = new System.Drawing.Point(576, 231);
			this.OutputTextBox4.Margin = new System.Windows.Forms.Padding(6);
			this.OutputTextBox4.Multiline = false;
			this.OutputTextBox4.Name = "OutputTextBox4";
			this.OutputTextBox4.Size = new System.Drawing.Size(233, 33);
			this.OutputTextBox4.TabIndex = 27;
			this.OutputTextBox4.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
			this.OutputTextBox4.TextChanged += new System.EventHandler(this.Any_TextChanged);
			// 
			// OutputTextBox3
			// 
			this.OutputTextBox3.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox3.Enabled = false;
			this.OutputTextBox3.HighlightTexts.AddRange(new string[] {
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
			this.OutputTextBox3.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox3.Location = new System.Drawing.Point(576, 186);
			this.OutputTextBox3.Margin = new System.Windows.Forms.Padding(6);
			this.OutputTextBox3.Multiline = false;
			this.OutputTextBox3.Name = "OutputTextBox3";
			this.OutputTextBox3.Size = new System.Drawing.Size(233, 33);
			this.OutputTextBox3.TabIndex = 21;
			this.OutputTextBox3.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
			this.OutputTextBox3.TextChanged += new System.EventHandler(this.Any_TextChanged);
			// 
			// OutputTextBox2
			// 
			this.OutputTextBox2.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox2.Enabled = false;
			this.OutputTextBox2.HighlightTexts.AddRange(new string[] {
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
			this.OutputTextBox2.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox2.Location = new System.Drawing.Point(576, 141);
			this.OutputTextBox2.Margin = new System.Windows.Forms.Padding(6);
			this.OutputTextBox2.Multiline = false;
			this.OutputTextBox2.Name = "OutputTextBox2";
			this.OutputTextBox2.Size = new System.Drawing.Size(233, 33);
			this.OutputTextBox2.TabIndex = 15;
			this.OutputTextBox2.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
			this.OutputTextBox2.TextChanged += new System.EventHandler(this.Any_TextChanged);
			// 
			// AddressNumericUpDown10
			// 
			this.AddressNumericUpDown10.AutoSize = true;
			this.AddressNumericUpDown10.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AddressNumericUpDown10.Enabled = false;
			this.AddressNumericUpDown10.Location = new System.Drawing.Point(256, 501);
			this.AddressNumericUpDown10.Margin = new System.Windows.Forms.Padding(6);
			this.AddressNumericUpDown10.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
			this.AddressNumericUpDown10.Name = "AddressNumericUpDown10";
			this.AddressNumericUpDown10.Size = new System.Drawing.Size(148, 31);
			this.AddressNumericUpDown10.TabIndex = 61;
			this.AddressNumericUpDown10.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// AddressNumericUpDown7
			// 
			this.AddressNumericUpDown7.AutoSize = true;
			this.AddressNumericUpDown7.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AddressNumericUpDown7.Enabled = false;
			this.AddressNumericUpDown7.Location = new System.Drawing.Point(256, 366);
			this.AddressNumericUpDown7.Margin = new System.Windows.Forms.Padding(6);
			this.AddressNumericUpDown7.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
			this.AddressNumericUpDown7.Name = "AddressNumericUpDown7";
			this.AddressNumericUpDown7.Size = new System.Drawing.Size(148, 31);
			this.AddressNumericUpDown7.TabIndex = 43;
			this.AddressNumericUpDown7.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// AddressNumericUpDown6
			// 
			this.AddressNumericUpDown6.AutoSize = true;
			this.AddressNumericUpDown6.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AddressNumericUpDown6.Enabled = false;
			this.AddressNumericUpDown6.Location = new System.Drawing.Point(256, 321);
			this.AddressNumericUpDown6.Margin = new System.Windows.Forms.Padding(6);
			this.AddressNumericUpDown6.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
			this.AddressNumericUpDown6.Name = "AddressNumericUpDown6";
			this.AddressNumericUpDown6.Size = new System.Drawing.Size(148, 31);
			this.AddressNumericUpDown6.TabIndex = 37;
			this.AddressNumericUpDown6.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// AddressNumericUpDown9
			// 
			this.AddressNumericUpDown9.AutoSize = true;
			this.AddressNumericUpDown9.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AddressNumericUpDown9.Enabled = false;
			this.AddressNumericUpDown9.Location = new System.Drawing.Point(256, 456);
			this.AddressNumericUpDown9.Margin = new System.Windows.Forms.Padding(6);
			this.AddressNumericUpDown9.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
			this.AddressNumericUpDown9.Name = "AddressNumericUpDown9";
			this.AddressNumericUpDown9.Size = new System.Drawing.Size(148, 31);
			this.AddressNumericUpDown9.TabIndex = 55;
			this.AddressNumericUpDown9.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// AddressNumericUpDown8
			// 
			this.AddressNumericUpDown8.AutoSize = true;
			this.AddressNumericUpDown8.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AddressNumericUpDown8.Enabled = false;
			this.AddressNumericUpDown8.Location = new System.Drawing.Point(256, 411);
			this.AddressNumericUpDown8.Margin = new System.Windows.Forms.Padding(6);
			this.AddressNumericUpDown8.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
			this.AddressNumericUpDown8.Name = "AddressNumericUpDown8";
			this.AddressNumericUpDown8.Size = new System.Drawing.Size(148, 31);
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
			this.AddressNumericUpDown1.Location = new System.Drawing.Point(256, 96);
			this.AddressNumericUpDown1.Margin = new System.Windows.Forms.Padding(6);
			this.AddressNumericUpDown1.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
			this.AddressNumericUpDown1.Name = "AddressNumericUpDown1";
			this.AddressNumericUpDown1.Size = new System.Drawing.Size(148, 31);
			this.AddressNumericUpDown1.TabIndex = 7;
			this.AddressNumericUpDown1.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// AddressNumericUpDown2
			// 
			this.AddressNumericUpDown2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AddressNumericUpDown2.Enabled = false;
			this.AddressNumericUpDown2.Location = new System.Drawing.Point(256, 141);
			this.AddressNumericUpDown2.Margin = new System.Windows.Forms.Padding(6);
			this.AddressNumericUpDown2.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
			this.AddressNumericUpDown2.Name = "AddressNumericUpDown2";
			this.AddressNumericUpDown2.Size = new System.Drawing.Size(148, 31);
			this.AddressNumericUpDown2.TabIndex = 13;
			this.AddressNumericUpDown2.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// AddressNumericUpDown3
			// 
			this.AddressNumericUpDown3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AddressNumericUpDown3.Enabled = false;
			this.AddressNumericUpDown3.Location = new System.Drawing.Point(256, 186);
			this.AddressNumericUpDown3.Margin = new System.Windows.Forms.Padding(6);
			this.AddressNumericUpDown3.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
			this.AddressNumericUpDown3.Name = "AddressNumericUpDown3";
			this.AddressNumericUpDown3.Size = new System.Drawing.Size(148, 31);
			this.AddressNumericUpDown3.TabIndex = 19;
			this.AddressNumericUpDown3.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// AddressNumericUpDown4
			// 
			this.AddressNumericUpDown4.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AddressNumericUpDown4.Enabled = false;
			this.AddressNumericUpDown4.Location = new System.Drawing.Point(256, 231);
			this.AddressNumericUpDown4.Margin = new System.Windows.Forms.Padding(6);
			this.AddressNumericUpDown4.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
			this.AddressNumericUpDown4.Name = "AddressNumericUpDown4";
			this.AddressNumericUpDown4.Size = new System.Drawing.Size(148, 31);
			this.AddressNumericUpDown4.TabIndex = 25;
			this.AddressNumericUpDown4.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// AddressNumericUpDown5
			// 
			this.AddressNumericUpDown5.AutoSize = true;
			this.AddressNumericUpDown5.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AddressNumericUpDown5.Enabled = false;
			this.AddressNumericUpDown5.Location = new System.Drawing.Point(256, 276);
			this.AddressNumericUpDown5.Margin = new System.Windows.Forms.Padding(6);
			this.AddressNumericUpDown5.Maximum = new decimal(new int[] {
            99999,
            0,
            0,
            0});
			this.AddressNumericUpDown5.Name = "AddressNumericUpDown5";
			this.AddressNumericUpDown5.Size = new System.Drawing.Size(148, 31);
			this.AddressNumericUpDown5.TabIndex = 31;
			this.AddressNumericUpDown5.ValueChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// ThresholdPercentLabel
			// 
			this.ThresholdPercentLabel.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ThresholdPercentLabel.Location = new System.Drawing.Point(821, 40);
			this.ThresholdPercentLabel.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
			this.ThresholdPercentLabel.Name = "ThresholdPercentLabel";
			this.ThresholdPercentLabel.Size = new System.Drawing.Size(217, 50);
			this.ThresholdPercentLabel.TabIndex = 4;
			this.ThresholdPercentLabel.Text = "Threshold %";
			this.ThresholdPercentLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// OutputTextBox1
			// 
			this.OutputTextBox1.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox1.Enabled = false;
			this.OutputTextBox1.HighlightTexts.AddRange(new string[] {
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
			this.OutputTextBox1.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledHigh\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledLow\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox1.Location = new System.Drawing.Point(576, 96);
			this.OutputTextBox1.Margin = new System.Windows.Forms.Padding(6);
			this.OutputTextBox1.Multiline = false;
			this.OutputTextBox1.Name = "OutputTextBox1";
			this.OutputTextBox1.Size = new System.Drawing.Size(233, 33);
			this.OutputTextBox1.TabIndex = 9;
			this.OutputTextBox1.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.PredatorTextBox_PropertyChanged);
			this.OutputTextBox1.TextChanged += new System.EventHandler(this.Any_TextChanged);
			// 
			// OutputTitleLabel
			// 
			this.OutputTitleLabel.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTitleLabel.Location = new System.Drawing.Point(576, 40);
			this.OutputTitleLabel.Margin = new System.Windows.Forms.Padding(6, 0, 6, 0);
			this.OutputTitleLabel.Name = "OutputTitleLabel";
			this.OutputTitleLabel.Size = new System.Drawing.Size(233, 50);
			this.OutputTitleLabel.TabIndex = 3;
			this.OutputTitleLabel.Text = "Output";
			this.OutputTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// EnableCheckBox1
			// 
			this.EnableCheckBox1.AutoSize = true;
			this.EnableCheckBox1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EnableCheckBox1.Location = new System.Drawing.Point(6, 96);
			this.EnableCheckBox1.Margin = new System.Windows.Forms.Padding(6);
			this.EnableCheckBox1.Name = "EnableCheckBox1";
			this.EnableCheckBox1.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.EnableCheckBox1.Size = new System.Drawing.Size(238, 33);
			this.EnableCheckBox1.TabIndex = 5;
			this.EnableCheckBox1.Text = "1st Input";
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
			this.ReadTypeComboBox1.Location = new System.Drawing.Point(416, 96);
			this.ReadTypeComboBox1.Margin = new System.Windows.Forms.Padding(6);
			this.ReadTypeComboBox1.Name = "ReadTypeComboBox1";
			this.ReadTypeComboBox1.Size = new System.Drawing.Size(148, 33);
			this.ReadTypeComboBox1.TabIndex = 66;
			this.ReadTypeComboBox1.Visible = false;
			this.ReadTypeComboBox1.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// ReadTypeComboBox2
			// 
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
			this.ReadTypeComboBox2.Location = new System.Drawing.Point(416, 141);
			this.ReadTypeComboBox2.Margin = new System.Windows.Forms.Padding(6);
			this.ReadTypeComboBox2.Name = "ReadTypeComboBox2";
			this.ReadTypeComboBox2.Size = new System.Drawing.Size(148, 33);
			this.ReadTypeComboBox2.TabIndex = 67;
			this.ReadTypeComboBox2.Visible = false;
			this.ReadTypeComboBox2.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// ReadTypeComboBox3
			// 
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
			this.ReadTypeComboBox3.Location = new System.Drawing.Point(416, 186);
			this.ReadTypeComboBox3.Margin = new System.Windows.Forms.Padding(6);
			this.ReadTypeComboBox3.Name = "ReadTypeComboBox3";
			this.ReadTypeComboBox3.Size = new System.Drawing.Size(148, 33);
			this.ReadTypeComboBox3.TabIndex = 68;
			this.ReadTypeComboBox3.Visible = false;
			this.ReadTypeComboBox3.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// ReadTypeComboBox4
			// 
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
			this.ReadTypeComboBox4.Location = new System.Drawing.Point(416, 231);
			this.ReadTypeComboBox4.Margin = new System.Windows.Forms.Padding(6);
			this.ReadTypeComboBox4.Name = "ReadTypeComboBox4";
			this.ReadTypeComboBox4.Size = new System.Drawing.Size(148, 33);
			this.ReadTypeComboBox4.TabIndex = 69;
			this.ReadTypeComboBox4.Visible = false;
			this.ReadTypeComboBox4.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// ReadTypeComboBox5
			// 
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
			this.ReadTypeComboBox5.Location = new System.Drawing.Point(416, 276);
			this.ReadTypeComboBox5.Margin = new System.Windows.Forms.Padding(6);
			this.ReadTypeComboBox5.Name = "ReadTypeComboBox5";
			this.ReadTypeComboBox5.Size = new System.Drawing.Size(148, 33);
			this.ReadTypeComboBox5.TabIndex = 70;
			this.ReadTypeComboBox5.Visible = false;
			this.ReadTypeComboBox5.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// ReadTypeComboBox6
			// 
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
			this.ReadTypeComboBox6.Location = new System.Drawing.Point(416, 321);
			this.ReadTypeComboBox6.Margin = new System.Windows.Forms.Padding(6);
			this.ReadTypeComboBox6.Name = "ReadTypeComboBox6";
			this.ReadTypeComboBox6.Size = new System.Drawing.Size(148, 33);
			this.ReadTypeComboBox6.TabIndex = 71;
			this.ReadTypeComboBox6.Visible = false;
			this.ReadTypeComboBox6.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// ReadTypeComboBox7
			// 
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
			this.ReadTypeComboBox7.Location = new System.Drawing.Point(416, 366);
			this.ReadTypeComboBox7.Margin = new System.Windows.Forms.Padding(6);
			this.ReadTypeComboBox7.Name = "ReadTypeComboBox7";
			this.ReadTypeComboBox7.Size = new System.Drawing.Size(148, 33);
			this.ReadTypeComboBox7.TabIndex = 72;
			this.ReadTypeComboBox7.Visible = false;
			this.ReadTypeComboBox7.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// ReadTypeComboBox8
			// 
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
			this.ReadTypeComboBox8.Location = new System.Drawing.Point(416, 411);
			this.ReadTypeComboBox8.Margin = new System.Windows.Forms.Padding(6);
			this.ReadTypeComboBox8.Name = "ReadTypeComboBox8";
			this.ReadTypeComboBox8.Size = new System.Drawing.Size(148, 33);
			this.ReadTypeComboBox8.TabIndex = 73;
			this.ReadTypeComboBox8.Visible = false;
			this.ReadTypeComboBox8.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// ReadTypeComboBox9
			// 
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
			this.ReadTypeComboBox9.Location = new System.Drawing.Point(416, 456);
			this.ReadTypeComboBox9.Margin = new System.Windows.Forms.Padding(6);
			this.ReadTypeComboBox9.Name = "ReadTypeComboBox9";
			this.ReadTypeComboBox9.Size = new System.Drawing.Size(148, 33);
			this.ReadTypeComboBox9.TabIndex = 74;
			this.ReadTypeComboBox9.Visible = false;
			this.ReadTypeComboBox9.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// ReadTypeComboBox10
			// 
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
			this.ReadTypeComboBox10.Location = new System.Drawing.Point(416, 501);
			this.ReadTypeComboBox10.Margin = new System.Windows.Forms.Padding(6);
			this.ReadTypeComboBox10.Name = "ReadTypeComboBox10";
			this.ReadTypeComboBox10.Size = new System.Drawing.Size(148, 33);
			this.ReadTypeComboBox10.TabIndex = 75;
			this.ReadTypeComboBox10.Visible = false;
			this.ReadTypeComboBox10.SelectedIndexChanged += new System.EventHandler(this.Any_ValueChanged);
			// 
			// ThresholdNumericUpDown2
			// 
			this.ThresholdNumericUpDown2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ThresholdNumericUpDown2.Location = new System.Drawing.Point(818, 138);
			this.ThresholdNumericUpDown2.Name = "ThresholdNumericUpDown2";
			this.ThresholdNumericUpDown2.Size = new System.Drawing.Size(223, 31);
			this.ThresholdNumericUpDown2.TabIndex = 77;
			// 
			// ThresholdNumericUpDown3
			// 
			this.ThresholdNumericUpDown3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ThresholdNumericUpDown3.Location = new System.Drawing.Point(818, 183);
			this.ThresholdNumericUpDown3.Name = "ThresholdNumericUpDown3";
			this.ThresholdNumericUpDown3.Size = new System.Drawing.Size(223, 31);
			this.ThresholdNumericUpDown3.TabIndex = 78;
			// 
			// ThresholdNumericUpDown4
			// 
			this.ThresholdNumericUpDown4.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ThresholdNumericUpDown4.Location = new System.Drawing.Point(818, 228);
			this.ThresholdNumericUpDown4.Name = "ThresholdNumericUpDown4";
			this.ThresholdNumericUpDown4.Size = new System.Drawing.Size(223, 31);
			this.ThresholdNumericUpDown4.TabIndex = 79;
			// 
			// ThresholdNumericUpDown5
			// 
			this.ThresholdNumericUpDown5.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ThresholdNumericUpDown5.Location = new System.Drawing.Point(818, 273);
			this.ThresholdNumericUpDown5.Name = "ThresholdNumericUpDown5";
			this.ThresholdNumericUpDown5.Size = new System.Drawing.Size(223, 31);
			this.ThresholdNumericUpDown5.TabIndex = 80;
			// 
			// ThresholdNumericUpDown6
			// 
			this.ThresholdNumericUpDown6.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ThresholdNumericUpDown6.Location = new System.Drawing.Point(818, 318);
			this.ThresholdNumericUpDown6.Name = "ThresholdNumericUpDown6";
			this.ThresholdNumericUpDown6.Size = new System.Drawing.Size(223, 31);
			this.ThresholdNumericUpDown6.TabIndex = 81;
			// 
			// ThresholdNumericUpDown7
			// 
			this.ThresholdNumericUpDown7.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ThresholdNumericUpDown7.Location = new System.Drawing.Point(818, 363);
			this.ThresholdNumericUpDown7.Name = "ThresholdNumericUpDown7";
			this.ThresholdNumericUpDown7.Size = new System.Drawing.Size(223, 31);
			this.ThresholdNumericUpDown7.TabIndex = 82;
			// 
			// ThresholdNumericUpDown8
			// 
			this.ThresholdNumericUpDown8.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ThresholdNumericUpDown8.Location = new System.Drawing.Point(818, 408);
			this.ThresholdNumericUpDown8.Name = "ThresholdNumericUpDown8";
			this.ThresholdNumericUpDown8.Size = new System.Drawing.Size(223, 31);
			this.ThresholdNumericUpDown8.TabIndex = 83;
			// 
			// ThresholdNumericUpDown9
			// 
			this.ThresholdNumericUpDown9.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ThresholdNumericUpDown9.Location = new System.Drawing.Point(818, 453);
			this.ThresholdNumericUpDown9.Name = "ThresholdNumericUpDown9";
			this.ThresholdNumericUpDown9.Size = new System.Drawing.Size(223, 31);
			this.ThresholdNumericUpDown9.TabIndex = 84;
			// 
			// ThresholdNumericUpDown10
			// 
			this.ThresholdNumericUpDown10.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ThresholdNumericUpDown10.Location = new System.Drawing.Point(818, 498);
			this.ThresholdNumericUpDown10.Name = "ThresholdNumericUpDown10";
			this.ThresholdNumericUpDown10.Size = new System.Drawing.Size(223, 31);
			this.ThresholdNumericUpDown10.TabIndex = 85;
			// 
			// ThresholdNumericUpDown1
			// 
			this.ThresholdNumericUpDown1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ThresholdNumericUpDown1.Location = new System.Drawing.Point(818, 93);
			this.ThresholdNumericUpDown1.Name = "ThresholdNumericUpDown1";
			this.ThresholdNumericUpDown1.Size = new System.Drawing.Size(223, 31);
			this.ThresholdNumericUpDown1.TabIndex = 76;
			// 
			// ModBusThresholdRegisterControl
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(192F, 192F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
			this.Controls.Add(this.ModBusTableLayoutPanel);
			this.Margin = new System.Windows.Forms.Padding(0);
			this.Name = "ModBusThresholdRegisterControl";
			this.Size = new System.Drawing.Size(1044, 828);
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
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown2)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown3)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown4)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown5)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown6)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown7)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown8)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown9)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown10)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown1)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

		private System.Windows.Forms.TableLayoutPanel ModBusTableLayoutPanel;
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
		private System.Windows.Forms.Label ThresholdPercentLabel;
		private Predator.GUI.HighlightTextBox OutputTextBox1;
		private Predator.GUI.HighlightTextBox OutputTextBox2;
		private Predator.GUI.HighlightTextBox OutputTextBox3;
		private Predator.GUI.HighlightTextBox OutputTextBox4;
		private Predator.GUI.HighlightTextBox OutputTextBox5;
		private Predator.GUI.HighlightTextBox OutputTextBox6;
		private Predator.GUI.HighlightTextBox OutputTextBox7;
		private Predator.GUI.HighlightTextBox OutputTextBox8;
		private Predator.GUI.HighlightTextBox OutputTextBox9;
		private Predator.GUI.HighlightTextBox OutputTextBox10;
		private System.Windows.Forms.Label OutputTitleLabel;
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
		private System.Windows.Forms.NumericUpDown ThresholdNumericUpDown1;
		private System.Windows.Forms.NumericUpDown ThresholdNumericUpDown2;
		private System.Windows.Forms.NumericUpDown ThresholdNumericUpDown3;
		private System.Windows.Forms.NumericUpDown ThresholdNumericUpDown4;
		private System.Windows.Forms.NumericUpDown ThresholdNumericUpDown5;
		private System.Windows.Forms.NumericUpDown ThresholdNumericUpDown6;
		private System.Windows.Forms.NumericUpDown ThresholdNumericUpDown7;
		private System.Windows.Forms.NumericUpDown ThresholdNumericUpDown8;
		private System.Windows.Forms.NumericUpDown ThresholdNumericUpDown9;
		private System.Windows.Forms.NumericUpDown ThresholdNumericUpDown10;
	}
}
