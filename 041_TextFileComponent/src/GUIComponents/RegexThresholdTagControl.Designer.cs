namespace TextFileComponent.GUIComponents
    {
    partial class RegexThresholdTagControl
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
            this.TagTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.RegexTestButton10 = new System.Windows.Forms.Button();
            this.RegexTestButton9 = new System.Windows.Forms.Button();
            this.RegexTestButton8 = new System.Windows.Forms.Button();
            this.RegexTestButton7 = new System.Windows.Forms.Button();
            this.RegexTestButton6 = new System.Windows.Forms.Button();
            this.RegexTestButton5 = new System.Windows.Forms.Button();
            this.RegexTestButton4 = new System.Windows.Forms.Button();
            this.RegexTestButton3 = new System.Windows.Forms.Button();
            this.RegexTestButton2 = new System.Windows.Forms.Button();
            this.RegexTestButton1 = new System.Windows.Forms.Button();
            this.ThresholdItemEnableCheckBox1 = new System.Windows.Forms.CheckBox();
            this.ThresholdItemEnableCheckBox2 = new System.Windows.Forms.CheckBox();
            this.ThresholdItemEnableCheckBox3 = new System.Windows.Forms.CheckBox();
            this.ThresholdItemEnableCheckBox4 = new System.Windows.Forms.CheckBox();
            this.ThresholdItemEnableCheckBox5 = new System.Windows.Forms.CheckBox();
            this.ThresholdItemEnableCheckBox6 = new System.Windows.Forms.CheckBox();
            this.ThresholdItemEnableCheckBox7 = new System.Windows.Forms.CheckBox();
            this.ThresholdItemEnableCheckBox8 = new System.Windows.Forms.CheckBox();
            this.ThresholdItemEnableCheckBox9 = new System.Windows.Forms.CheckBox();
            this.ThresholdItemEnableCheckBox10 = new System.Windows.Forms.CheckBox();
            this.label8 = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.label10 = new System.Windows.Forms.Label();
            this.ThresholdTagTextBox1 = new Predator.GUI.HighlightTextBox();
            this.ThresholdTagTextBox2 = new Predator.GUI.HighlightTextBox();
            this.ThresholdTagTextBox3 = new Predator.GUI.HighlightTextBox();
            this.ThresholdTagTextBox4 = new Predator.GUI.HighlightTextBox();
            this.ThresholdTagTextBox5 = new Predator.GUI.HighlightTextBox();
            this.ThresholdTagTextBox6 = new Predator.GUI.HighlightTextBox();
            this.ThresholdTagTextBox7 = new Predator.GUI.HighlightTextBox();
            this.ThresholdTagTextBox8 = new Predator.GUI.HighlightTextBox();
            this.ThresholdTagTextBox9 = new Predator.GUI.HighlightTextBox();
            this.ThresholdTagTextBox10 = new Predator.GUI.HighlightTextBox();
            this.ThresholdOutputTextBox1 = new Predator.GUI.HighlightTextBox();
            this.ThresholdOutputTextBox2 = new Predator.GUI.HighlightTextBox();
            this.ThresholdOutputTextBox3 = new Predator.GUI.HighlightTextBox();
            this.ThresholdOutputTextBox4 = new Predator.GUI.HighlightTextBox();
            this.ThresholdOutputTextBox5 = new Predator.GUI.HighlightTextBox();
            this.ThresholdOutputTextBox6 = new Predator.GUI.HighlightTextBox();
            this.ThresholdOutputTextBox7 = new Predator.GUI.HighlightTextBox();
            this.ThresholdOutputTextBox8 = new Predator.GUI.HighlightTextBox();
            this.ThresholdOutputTextBox9 = new Predator.GUI.HighlightTextBox();
            this.ThresholdOutputTextBox10 = new Predator.GUI.HighlightTextBox();
            this.ThresholdNumericUpDown1 = new Predator.GUI.PredatorNumericUpDown();
            this.ThresholdNumericUpDown2 = new Predator.GUI.PredatorNumericUpDown();
            this.ThresholdNumericUpDown3 = new Predator.GUI.PredatorNumericUpDown();
            this.ThresholdNumericUpDown4 = new Predator.GUI.PredatorNumericUpDown();
            this.ThresholdNumericUpDown5 = new Predator.GUI.PredatorNumericUpDown();
            this.ThresholdNumericUpDown6 = new Predator.GUI.PredatorNumericUpDown();
            this.ThresholdNumericUpDown7 = new Predator.GUI.PredatorNumericUpDown();
            this.ThresholdNumericUpDown8 = new Predator.GUI.PredatorNumericUpDown();
            this.ThresholdNumericUpDown9 = new Predator.GUI.PredatorNumericUpDown();
            this.ThresholdNumericUpDown10 = new Predator.GUI.PredatorNumericUpDown();
            this.TagTableLayoutPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown10)).BeginInit();
            this.SuspendLayout();
            // 
            // TagTableLayoutPanel
            // 
            this.TagTableLayoutPanel.ColumnCount = 5;
            this.TagTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125F));
            this.TagTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40F));
            this.TagTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30F));
            this.TagTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30F));
            this.TagTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 33F));
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton10, 4, 11);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton9, 4, 10);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton8, 4, 9);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton7, 4, 8);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton6, 4, 7);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton5, 4, 6);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton4, 4, 5);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton3, 4, 4);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton2, 4, 3);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton1, 4, 2);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdItemEnableCheckBox1, 0, 2);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdItemEnableCheckBox2, 0, 3);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdItemEnableCheckBox3, 0, 4);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdItemEnableCheckBox4, 0, 5);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdItemEnableCheckBox5, 0, 6);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdItemEnableCheckBox6, 0, 7);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdItemEnableCheckBox7, 0, 8);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdItemEnableCheckBox8, 0, 9);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdItemEnableCheckBox9, 0, 10);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdItemEnableCheckBox10, 0, 11);
            this.TagTableLayoutPanel.Controls.Add(this.label8, 1, 1);
            this.TagTableLayoutPanel.Controls.Add(this.label9, 2, 1);
            this.TagTableLayoutPanel.Controls.Add(this.label10, 3, 1);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdTagTextBox1, 1, 2);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdTagTextBox2, 1, 3);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdTagTextBox3, 1, 4);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdTagTextBox4, 1, 5);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdTagTextBox5, 1, 6);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdTagTextBox6, 1, 7);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdTagTextBox7, 1, 8);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdTagTextBox8, 1, 9);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdTagTextBox9, 1, 10);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdTagTextBox10, 1, 11);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdOutputTextBox1, 2, 2);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdOutputTextBox2, 2, 3);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdOutputTextBox3, 2, 4);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdOutputTextBox4, 2, 5);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdOutputTextBox5, 2, 6);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdOutputTextBox6, 2, 7);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdOutputTextBox7, 2, 8);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdOutputTextBox8, 2, 9);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdOutputTextBox9, 2, 10);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdOutputTextBox10, 2, 11);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown1, 3, 2);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown2, 3, 3);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown3, 3, 4);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown4, 3, 5);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown5, 3, 6);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown6, 3, 7);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown7, 3, 8);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown8, 3, 9);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown9, 3, 10);
            this.TagTableLayoutPanel.Controls.Add(this.ThresholdNumericUpDown10, 3, 11);
            this.TagTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.TagTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.TagTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.TagTableLayoutPanel.Name = "TagTableLayoutPanel";
            this.TagTableLayoutPanel.RowCount = 14;
            this.TagTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.TagTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TagTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TagTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TagTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TagTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TagTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TagTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TagTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TagTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TagTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TagTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.TagTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.TagTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.TagTableLayoutPanel.Size = new System.Drawing.Size(512, 484);
            this.TagTableLayoutPanel.TabIndex = 4;
            // 
            // RegexTestButton10
            // 
            this.RegexTestButton10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.RegexTestButton10.Location = new System.Drawing.Point(478, 313);
            this.RegexTestButton10.Margin = new System.Windows.Forms.Padding(0);
            this.RegexTestButton10.Name = "RegexTestButton10";
            this.RegexTestButton10.Size = new System.Drawing.Size(34, 30);
            this.RegexTestButton10.TabIndex = 71;
            this.RegexTestButton10.Text = "...";
            this.RegexTestButton10.UseVisualStyleBackColor = true;
            this.RegexTestButton10.Click += new System.EventHandler(this.BrowseItemButton_Click);
            // 
            // RegexTestButton9
            // 
            this.RegexTestButton9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.RegexTestButton9.Location = new System.Drawing.Point(478, 283);
            this.RegexTestButton9.Margin = new System.Windows.Forms.Padding(0);
            this.RegexTestButton9.Name = "RegexTestButton9";
            this.RegexTestButton9.Size = new System.Drawing.Size(34, 30);
            this.RegexTestButton9.TabIndex = 70;
            this.RegexTestButton9.Text = "...";
            this.RegexTestButton9.UseVisualStyleBackColor = true;
            this.RegexTestButton9.Click += new System.EventHandler(this.BrowseItemButton_Click);
            // 
            // RegexTestButton8
            // 
            this.RegexTestButton8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.RegexTestButton8.Location = new System.Drawing.Point(478, 253);
            this.RegexTestButton8.Margin = new System.Windows.Forms.Padding(0);
            this.RegexTestButton8.Name = "RegexTestButton8";
            this.RegexTestButton8.Size = new System.Drawing.Size(34, 30);
            this.RegexTestButton8.TabIndex = 69;
            this.RegexTestButton8.Text = "...";
            this.RegexTestButton8.UseVisualStyleBackColor = true;
            this.RegexTestButton8.Click += new System.EventHandler(this.BrowseItemButton_Click);
            // 
            // RegexTestButton7
            // 
            this.RegexTestButton7.Dock = System.Windows.Forms.DockStyle.Fill;
            this.RegexTestButton7.Location = new System.Drawing.Point(478, 223);
            this.RegexTestButton7.Margin = new System.Windows.Forms.Padding(0);
            this.RegexTestButton7.Name = "RegexTestButton7";
            this.RegexTestButton7.Size = new System.Drawing.Size(34, 30);
            this.RegexTestButton7.TabIndex = 68;
            this.RegexTestButton7.Text = "...";
            this.RegexTestButton7.UseVisualStyleBackColor = true;
            this.RegexTestButton7.Click += new System.EventHandler(this.BrowseItemButton_Click);
            // 
            // RegexTestButton6
            // 
            this.RegexTestButton6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.RegexTestButton6.Location = new System.Drawing.Point(478, 193);
            this.RegexTestButton6.Margin = new System.Windows.Forms.Padding(0);
            this.RegexTestButton6.Name = "RegexTestButton6";
            this.RegexTestButton6.Size = new System.Drawing.Size(34, 30);
            this.RegexTestButton6.TabIndex = 67;
            this.RegexTestButton6.Text = "...";
            this.RegexTestButton6.UseVisualStyleBackColor = true;
            this.RegexTestButton6.Click += new System.EventHandler(this.BrowseItemButton_Click);
            // 
            // RegexTestButton5
            // 
            this.RegexTestButton5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.RegexTestButton5.Location = new System.Drawing.Point(478, 163);
            this.RegexTestButton5.Margin = new System.Windows.Forms.Padding(0);
            this.RegexTestButton5.Name = "RegexTestButton5";
            this.RegexTestButton5.Size = new System.Drawing.Size(34, 30);
            this.RegexTestButton5.TabIndex = 66;
            this.RegexTestButton5.Text = "...";
            this.RegexTestButton5.UseVisualStyleBackColor = true;
            this.RegexTestButton5.Click += new System.EventHandler(this.BrowseItemButton_Click);
            // 
            // RegexTestButton4
            // 
            this.RegexTestButton4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.RegexTestButton4.Location = new System.Drawing.Point(478, 133);
            this.RegexTestButton4.Margin = new System.Windows.Forms.Padding(0);
            this.RegexTestButton4.Name = "RegexTestButton4";
            this.RegexTestButton4.Size = new System.Drawing.Size(34, 30);
            this.RegexTestButton4.TabIndex = 65;
            this.RegexTestButton4.Text = "...";
            this.RegexTestButton4.UseVisualStyleBackColor = true;
            this.RegexTestButton4.Click += new System.EventHandler(this.BrowseItemButton_Click);
            // 
            // RegexTestButton3
            // 
            this.RegexTestButton3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.RegexTestButton3.Location = new System.Drawing.Point(478, 103);
            this.RegexTestButton3.Margin = new System.Windows.Forms.Padding(0);
            this.RegexTestButton3.Name = "RegexTestButton3";
            this.RegexTestButton3.Size = new System.Drawing.Size(34, 30);
            this.RegexTestButton3.TabIndex = 64;
            this.RegexTestButton3.Text = "...";
            this.RegexTestButton3.UseVisualStyleBackColor = true;
            this.RegexTestButton3.Click += new System.EventHandler(this.BrowseItemButton_Click);
            // 
            // RegexTestButton2
            // 
            this.RegexTestButton2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.RegexTestButton2.Location = new System.Drawing.Point(478, 73);
            this.RegexTestButton2.Margin = new System.Windows.Forms.Padding(0);
            this.RegexTestButton2.Name = "RegexTestButton2";
            this.RegexTestButton2.Size = new System.Drawing.Size(34, 30);
            this.RegexTestButton2.TabIndex = 63;
            this.RegexTestButton2.Text = "...";
            this.RegexTestButton2.UseVisualStyleBackColor = true;
            this.RegexTestButton2.Click += new System.EventHandler(this.BrowseItemButton_Click);
            // 
            // RegexTestButton1
            // 
            this.RegexTestButton1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.RegexTestButton1.Location = new System.Drawing.Point(478, 43);
            this.RegexTestButton1.Margin = new System.Windows.Forms.Padding(0);
            this.RegexTestButton1.Name = "RegexTestButton1";
            this.RegexTestButton1.Size = new System.Drawing.Size(34, 30);
            this.RegexTestButton1.TabIndex = 62;
            this.RegexTestButton1.Text = "...";
            this.RegexTestButton1.UseVisualStyleBackColor = true;
            this.RegexTestButton1.Click += new System.EventHandler(this.BrowseItemButton_Click);
            // 
            // ThresholdItemEnableCheckBox1
            // 
            this.ThresholdItemEnableCheckBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdItemEnableCheckBox1.Location = new System.Drawing.Point(3, 46);
            this.ThresholdItemEnableCheckBox1.Name = "ThresholdItemEnableCheckBox1";
            this.ThresholdItemEnableCheckBox1.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            this.ThresholdItemEnableCheckBox1.Size = new System.Drawing.Size(119, 24);
            this.ThresholdItemEnableCheckBox1.TabIndex = 4;
            this.ThresholdItemEnableCheckBox1.Text = "Item 1";
            this.ThresholdItemEnableCheckBox1.UseVisualStyleBackColor = true;
            // 
            // ThresholdItemEnableCheckBox2
            // 
            this.ThresholdItemEnableCheckBox2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdItemEnableCheckBox2.Location = new System.Drawing.Point(3, 76);
            this.ThresholdItemEnableCheckBox2.Name = "ThresholdItemEnableCheckBox2";
            this.ThresholdItemEnableCheckBox2.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            this.ThresholdItemEnableCheckBox2.Size = new System.Drawing.Size(119, 24);
            this.ThresholdItemEnableCheckBox2.TabIndex = 9;
            this.ThresholdItemEnableCheckBox2.Text = "Item 2";
            this.ThresholdItemEnableCheckBox2.UseVisualStyleBackColor = true;
            // 
            // ThresholdItemEnableCheckBox3
            // 
            this.ThresholdItemEnableCheckBox3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdItemEnableCheckBox3.Location = new System.Drawing.Point(3, 106);
            this.ThresholdItemEnableCheckBox3.Name = "ThresholdItemEnableCheckBox3";
            this.ThresholdItemEnableCheckBox3.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            this.ThresholdItemEnableCheckBox3.Size = new System.Drawing.Size(119, 24);
            this.ThresholdItemEnableCheckBox3.TabIndex = 14;
            this.ThresholdItemEnableCheckBox3.Text = "Item 3";
            this.ThresholdItemEnableCheckBox3.UseVisualStyleBackColor = true;
            // 
            // ThresholdItemEnableCheckBox4
            // 
            this.ThresholdItemEnableCheckBox4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdItemEnableCheckBox4.Location = new System.Drawing.Point(3, 136);
            this.ThresholdItemEnableCheckBox4.Name = "ThresholdItemEnableCheckBox4";
            this.ThresholdItemEnableCheckBox4.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            this.ThresholdItemEnableCheckBox4.Size = new System.Drawing.Size(119, 24);
            this.ThresholdItemEnableCheckBox4.TabIndex = 19;
            this.ThresholdItemEnableCheckBox4.Text = "Item 4";
            this.ThresholdItemEnableCheckBox4.UseVisualStyleBackColor = true;
            // 
            // ThresholdItemEnableCheckBox5
            // 
            this.ThresholdItemEnableCheckBox5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdItemEnableCheckBox5.Location = new System.Drawing.Point(3, 166);
            this.ThresholdItemEnableCheckBox5.Name = "ThresholdItemEnableCheckBox5";
            this.ThresholdItemEnableCheckBox5.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            this.ThresholdItemEnableCheckBox5.Size = new System.Drawing.Size(119, 24);
            this.ThresholdItemEnableCheckBox5.TabIndex = 24;
            this.ThresholdItemEnableCheckBox5.Text = "Item 5";
            this.ThresholdItemEnableCheckBox5.UseVisualStyleBackColor = true;
            // 
            // ThresholdItemEnableCheckBox6
            // 
            this.ThresholdItemEnableCheckBox6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdItemEnableCheckBox6.Location = new System.Drawing.Point(3, 196);
            this.ThresholdItemEnableCheckBox6.Name = "ThresholdItemEnableCheckBox6";
            this.ThresholdItemEnableCheckBox6.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            this.ThresholdItemEnableCheckBox6.Size = new System.Drawing.Size(119, 24);
            this.ThresholdItemEnableCheckBox6.TabIndex = 29;
            this.ThresholdItemEnableCheckBox6.Text = "Item 6";
            this.ThresholdItemEnableCheckBox6.UseVisualStyleBackColor = true;
            // 
            // ThresholdItemEnableCheckBox7
            // 
            this.ThresholdItemEnableCheckBox7.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdItemEnableCheckBox7.Location = new System.Drawing.Point(3, 226);
            this.ThresholdItemEnableCheckBox7.Name = "ThresholdItemEnableCheckBox7";
            this.ThresholdItemEnableCheckBox7.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            this.ThresholdItemEnableCheckBox7.Size = new System.Drawing.Size(119, 24);
            this.ThresholdItemEnableCheckBox7.TabIndex = 34;
            this.ThresholdItemEnableCheckBox7.Text = "Item 7";
            this.ThresholdItemEnableCheckBox7.UseVisualStyleBackColor = true;
            // 
            // ThresholdItemEnableCheckBox8
            // 
            this.ThresholdItemEnableCheckBox8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdItemEnableCheckBox8.Location = new System.Drawing.Point(3, 256);
            this.ThresholdItemEnableCheckBox8.Name = "ThresholdItemEnableCheckBox8";
            this.ThresholdItemEnableCheckBox8.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            this.ThresholdItemEnableCheckBox8.Size = new System.Drawing.Size(119, 24);
            this.ThresholdItemEnableCheckBox8.TabIndex = 39;
            this.ThresholdItemEnableCheckBox8.Text = "Item 8";
            this.ThresholdItemEnableCheckBox8.UseVisualStyleBackColor = true;
            // 
            // ThresholdItemEnableCheckBox9
            // 
            this.ThresholdItemEnableCheckBox9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdItemEnableCheckBox9.Location = new System.Drawing.Point(3, 286);
            this.ThresholdItemEnableCheckBox9.Name = "ThresholdItemEnableCheckBox9";
            this.ThresholdItemEnableCheckBox9.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            this.ThresholdItemEnableCheckBox9.Size = new System.Drawing.Size(119, 24);
            this.ThresholdItemEnableCheckBox9.TabIndex = 44;
            this.ThresholdItemEnableCheckBox9.Text = "Item 9";
            this.ThresholdItemEnableCheckBox9.UseVisualStyleBackColor = true;
            // 
            // ThresholdItemEnableCheckBox10
            // 
            this.ThresholdItemEnableCheckBox10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdItemEnableCheckBox10.Location = new System.Drawing.Point(3, 316);
            this.ThresholdItemEnableCheckBox10.Name = "ThresholdItemEnableCheckBox10";
            this.ThresholdItemEnableCheckBox10.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            this.ThresholdItemEnableCheckBox10.Size = new System.Drawing.Size(119, 24);
            this.ThresholdItemEnableCheckBox10.TabIndex = 49;
            this.ThresholdItemEnableCheckBox10.Text = "Item 10";
            this.ThresholdItemEnableCheckBox10.UseVisualStyleBackColor = true;
            // 
            // label8
            // 
            this.label8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label8.ForeColor = System.Drawing.Color.Blue;
            this.label8.Location = new System.Drawing.Point(128, 20);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(135, 23);
            this.label8.TabIndex = 0;
            this.label8.Text = "Regex";
            this.label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // label9
            // 
            this.label9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label9.ForeColor = System.Drawing.Color.Blue;
            this.label9.Location = new System.Drawing.Point(269, 20);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(100, 23);
            this.label9.TabIndex = 1;
            this.label9.Text = "Output";
            this.label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // label10
            // 
            this.label10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label10.Location = new System.Drawing.Point(375, 20);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(100, 23);
            this.label10.TabIndex = 2;
            this.label10.Text = "Threshold %";
            this.label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // ThresholdTagTextBox1
            // 
            this.ThresholdTagTextBox1.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdTagTextBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdTagTextBox1.Location = new System.Drawing.Point(128, 46);
            this.ThresholdTagTextBox1.Multiline = false;
            this.ThresholdTagTextBox1.Name = "ThresholdTagTextBox1";
            this.ThresholdTagTextBox1.Size = new System.Drawing.Size(135, 24);
            this.ThresholdTagTextBox1.TabIndex = 5;
            // 
            // ThresholdTagTextBox2
            // 
            this.ThresholdTagTextBox2.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdTagTextBox2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdTagTextBox2.Location = new System.Drawing.Point(128, 76);
            this.ThresholdTagTextBox2.Multiline = false;
            this.ThresholdTagTextBox2.Name = "ThresholdTagTextBox2";
            this.ThresholdTagTextBox2.Size = new System.Drawing.Size(135, 24);
            this.ThresholdTagTextBox2.TabIndex = 10;
            // 
            // ThresholdTagTextBox3
            // 
            this.ThresholdTagTextBox3.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdTagTextBox3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdTagTextBox3.Location = new System.Drawing.Point(128, 106);
            this.ThresholdTagTextBox3.Multiline = false;
            this.ThresholdTagTextBox3.Name = "ThresholdTagTextBox3";
            this.ThresholdTagTextBox3.Size = new System.Drawing.Size(135, 24);
            this.ThresholdTagTextBox3.TabIndex = 15;
            // 
            // ThresholdTagTextBox4
            // 
            this.ThresholdTagTextBox4.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdTagTextBox4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdTagTextBox4.Location = new System.Drawing.Point(128, 136);
            this.ThresholdTagTextBox4.Multiline = false;
            this.ThresholdTagTextBox4.Name = "ThresholdTagTextBox4";
            this.ThresholdTagTextBox4.Size = new System.Drawing.Size(135, 24);
            this.ThresholdTagTextBox4.TabIndex = 20;
            // 
            // ThresholdTagTextBox5
            // 
            this.ThresholdTagTextBox5.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdTagTextBox5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdTagTextBox5.Location = new System.Drawing.Point(128, 166);
            this.ThresholdTagTextBox5.Multiline = false;
            this.ThresholdTagTextBox5.Name = "ThresholdTagTextBox5";
            this.ThresholdTagTextBox5.Size = new System.Drawing.Size(135, 24);
            this.ThresholdTagTextBox5.TabIndex = 25;
            // 
            // ThresholdTagTextBox6
            // 
            this.ThresholdTagTextBox6.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdTagTextBox6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdTagTextBox6.Location = new System.Drawing.Point(128, 196);
            this.ThresholdTagTextBox6.Multiline = false;
            this.ThresholdTagTextBox6.Name = "ThresholdTagTextBox6";
            this.ThresholdTagTextBox6.Size = new System.Drawing.Size(135, 24);
            this.ThresholdTagTextBox6.TabIndex = 30;
            // 
            // ThresholdTagTextBox7
            // 
            this.ThresholdTagTextBox7.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdTagTextBox7.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdTagTextBox7.Location = new System.Drawing.Point(128, 226);
            this.ThresholdTagTextBox7.Multiline = false;
            this.ThresholdTagTextBox7.Name = "ThresholdTagTextBox7";
            this.ThresholdTagTextBox7.Size = new System.Drawing.Size(135, 24);
            this.ThresholdTagTextBox7.TabIndex = 35;
            // 
            // ThresholdTagTextBox8
            // 
            this.ThresholdTagTextBox8.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdTagTextBox8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdTagTextBox8.Location = new System.Drawing.Point(128, 256);
            this.ThresholdTagTextBox8.Multiline = false;
            this.ThresholdTagTextBox8.Name = "ThresholdTagTextBox8";
            this.ThresholdTagTextBox8.Size = new System.Drawing.Size(135, 24);
            this.ThresholdTagTextBox8.TabIndex = 40;
            // 
            // ThresholdTagTextBox9
            // 
            this.ThresholdTagTextBox9.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdTagTextBox9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdTagTextBox9.Location = new System.Drawing.Point(128, 286);
            this.ThresholdTagTextBox9.Multiline = false;
            this.ThresholdTagTextBox9.Name = "ThresholdTagTextBox9";
            this.ThresholdTagTextBox9.Size = new System.Drawing.Size(135, 24);
            this.ThresholdTagTextBox9.TabIndex = 45;
            // 
            // ThresholdTagTextBox10
            // 
            this.ThresholdTagTextBox10.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdTagTextBox10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdTagTextBox10.Location = new System.Drawing.Point(128, 316);
            this.ThresholdTagTextBox10.Multiline = false;
            this.ThresholdTagTextBox10.Name = "ThresholdTagTextBox10";
            this.ThresholdTagTextBox10.Size = new System.Drawing.Size(135, 24);
            this.ThresholdTagTextBox10.TabIndex = 50;
            // 
            // ThresholdOutputTextBox1
            // 
            this.ThresholdOutputTextBox1.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdOutputTextBox1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdOutputTextBox1.Location = new System.Drawing.Point(269, 46);
            this.ThresholdOutputTextBox1.Multiline = false;
            this.ThresholdOutputTextBox1.Name = "ThresholdOutputTextBox1";
            this.ThresholdOutputTextBox1.Size = new System.Drawing.Size(100, 24);
            this.ThresholdOutputTextBox1.TabIndex = 6;
            // 
            // ThresholdOutputTextBox2
            // 
            this.ThresholdOutputTextBox2.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdOutputTextBox2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdOutputTextBox2.Location = new System.Drawing.Point(269, 76);
            this.ThresholdOutputTextBox2.Multiline = false;
            this.ThresholdOutputTextBox2.Name = "ThresholdOutputTextBox2";
            this.ThresholdOutputTextBox2.Size = new System.Drawing.Size(100, 24);
            this.ThresholdOutputTextBox2.TabIndex = 11;
            // 
            // ThresholdOutputTextBox3
            // 
            this.ThresholdOutputTextBox3.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdOutputTextBox3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdOutputTextBox3.Location = new System.Drawing.Point(269, 106);
            this.ThresholdOutputTextBox3.Multiline = false;
            this.ThresholdOutputTextBox3.Name = "ThresholdOutputTextBox3";
            this.ThresholdOutputTextBox3.Size = new System.Drawing.Size(100, 24);
            this.ThresholdOutputTextBox3.TabIndex = 16;
            // 
            // ThresholdOutputTextBox4
            // 
            this.ThresholdOutputTextBox4.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdOutputTextBox4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdOutputTextBox4.Location = new System.Drawing.Point(269, 136);
            this.ThresholdOutputTextBox4.Multiline = false;
            this.ThresholdOutputTextBox4.Name = "ThresholdOutputTextBox4";
            this.ThresholdOutputTextBox4.Size = new System.Drawing.Size(100, 24);
            this.ThresholdOutputTextBox4.TabIndex = 21;
            // 
            // ThresholdOutputTextBox5
            // 
            this.ThresholdOutputTextBox5.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdOutputTextBox5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdOutputTextBox5.Location = new System.Drawing.Point(269, 166);
            this.ThresholdOutputTextBox5.Multiline = false;
            this.ThresholdOutputTextBox5.Name = "ThresholdOutputTextBox5";
            this.ThresholdOutputTextBox5.Size = new System.Drawing.Size(100, 24);
            this.ThresholdOutputTextBox5.TabIndex = 26;
            // 
            // ThresholdOutputTextBox6
            // 
            this.ThresholdOutputTextBox6.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdOutputTextBox6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdOutputTextBox6.Location = new System.Drawing.Point(269, 196);
            this.ThresholdOutputTextBox6.Multiline = false;
            this.ThresholdOutputTextBox6.Name = "ThresholdOutputTextBox6";
            this.ThresholdOutputTextBox6.Size = new System.Drawing.Size(100, 24);
            this.ThresholdOutputTextBox6.TabIndex = 31;
            // 
            // ThresholdOutputTextBox7
            // 
            this.ThresholdOutputTextBox7.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdOutputTextBox7.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdOutputTextBox7.Location = new System.Drawing.Point(269, 226);
            this.ThresholdOutputTextBox7.Multiline = false;
            this.ThresholdOutputTextBox7.Name = "ThresholdOutputTextBox7";
            this.ThresholdOutputTextBox7.Size = new System.Drawing.Size(100, 24);
            this.ThresholdOutputTextBox7.TabIndex = 36;
            // 
            // ThresholdOutputTextBox8
            // 
            this.ThresholdOutputTextBox8.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdOutputTextBox8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdOutputTextBox8.Location = new System.Drawing.Point(269, 256);
            this.ThresholdOutputTextBox8.Multiline = false;
            this.ThresholdOutputTextBox8.Name = "ThresholdOutputTextBox8";
            this.ThresholdOutputTextBox8.Size = new System.Drawing.Size(100, 24);
            this.ThresholdOutputTextBox8.TabIndex = 41;
            // 
            // ThresholdOutputTextBox9
            // 
            this.ThresholdOutputTextBox9.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdOutputTextBox9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdOutputTextBox9.Location = new System.Drawing.Point(269, 286);
            this.ThresholdOutputTextBox9.Multiline = false;
            this.ThresholdOutputTextBox9.Name = "ThresholdOutputTextBox9";
            this.ThresholdOutputTextBox9.Size = new System.Drawing.Size(100, 24);
            this.ThresholdOutputTextBox9.TabIndex = 46;
            // 
            // ThresholdOutputTextBox10
            // 
            this.ThresholdOutputTextBox10.AutoHighlightColor = System.Drawing.Color.Blue;
            this.ThresholdOutputTextBox10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ThresholdOutputTextBox10.Location = new System.Drawing.Point(269, 316);
            this.ThresholdOutputTextBox10.Multiline = false;
            this.ThresholdOutputTextBox10.Name = "ThresholdOutputTextBox10";
            this.ThresholdOutputTextBox10.Size = new System.Drawing.Size(100, 24);
            this.ThresholdOutputTextBox10.TabIndex = 51;
            // 
            // ThresholdNumericUpDown1
            // 
            this.ThresholdNumericUpDown1.DigitsDisplayed = ((uint)(1u));
            this.ThresholdNumericUpDown1.Location = new System.Drawing.Point(375, 46);
            this.ThresholdNumericUpDown1.Name = "ThresholdNumericUpDown1";
            this.ThresholdNumericUpDown1.Size = new System.Drawing.Size(100, 20);
            this.ThresholdNumericUpDown1.TabIndex = 52;
            // 
            // ThresholdNumericUpDown2
            // 
            this.ThresholdNumericUpDown2.DigitsDisplayed = ((uint)(1u));
            this.ThresholdNumericUpDown2.Location = new System.Drawing.Point(375, 76);
            this.ThresholdNumericUpDown2.Name = "ThresholdNumericUpDown2";
            this.ThresholdNumericUpDown2.Size = new System.Drawing.Size(100, 20);
            this.ThresholdNumericUpDown2.TabIndex = 53;
            // 
            // ThresholdNumericUpDown3
            // 
            this.ThresholdNumericUpDown3.DigitsDisplayed = ((uint)(1u));
            this.ThresholdNumericUpDown3.Location = new System.Drawing.Point(375, 106);
            this.ThresholdNumericUpDown3.Name = "ThresholdNumericUpDown3";
            this.ThresholdNumericUpDown3.Size = new System.Drawing.Size(100, 20);
            this.ThresholdNumericUpDown3.TabIndex = 54;
            // 
            // ThresholdNumericUpDown4
            // 
            this.ThresholdNumericUpDown4.DigitsDisplayed = ((uint)(1u));
            this.ThresholdNumericUpDown4.Location = new System.Drawing.Point(375, 136);
            this.ThresholdNumericUpDown4.Name = "ThresholdNumericUpDown4";
            this.ThresholdNumericUpDown4.Size = new System.Drawing.Size(100, 20);
            this.ThresholdNumericUpDown4.TabIndex = 55;
            // 
            // ThresholdNumericUpDown5
            // 
            this.ThresholdNumericUpDown5.DigitsDisplayed = ((uint)(1u));
            this.ThresholdNumericUpDown5.Location = new System.Drawing.Point(375, 166);
            this.ThresholdNumericUpDown5.Name = "ThresholdNumericUpDown5";
            this.ThresholdNumericUpDown5.Size = new System.Drawing.Size(100, 20);
            this.ThresholdNumericUpDown5.TabIndex = 56;
            // 
            // ThresholdNumericUpDown6
            // 
            this.ThresholdNumericUpDown6.DigitsDisplayed = ((uint)(1u));
            this.ThresholdNumericUpDown6.Location = new System.Drawing.Point(375, 196);
            this.ThresholdNumericUpDown6.Name = "ThresholdNumericUpDown6";
            this.ThresholdNumericUpDown6.Size = new System.Drawing.Size(100, 20);
            this.ThresholdNumericUpDown6.TabIndex = 57;
            // 
            // ThresholdNumericUpDown7
            // 
            this.ThresholdNumericUpDown7.DigitsDisplayed = ((uint)(1u));
            this.ThresholdNumericUpDown7.Location = new System.Drawing.Point(375, 226);
            this.ThresholdNumericUpDown7.Name = "ThresholdNumericUpDown7";
            this.ThresholdNumericUpDown7.Size = new System.Drawing.Size(100, 20);
            this.ThresholdNumericUpDown7.TabIndex = 58;
            // 
            // ThresholdNumericUpDown8
            // 
            this.ThresholdNumericUpDown8.DigitsDisplayed = ((uint)(1u));
            this.ThresholdNumericUpDown8.Location = new System.Drawing.Point(375, 256);
            this.ThresholdNumericUpDown8.Name = "ThresholdNumericUpDown8";
            this.ThresholdNumericUpDown8.Size = new System.Drawing.Size(100, 20);
            this.ThresholdNumericUpDown8.TabIndex = 59;
            // 
            // ThresholdNumericUpDown9
            // 
            this.ThresholdNumericUpDown9.DigitsDisplayed = ((uint)(1u));
            this.ThresholdNumericUpDown9.Location = new System.Drawing.Point(375, 286);
            this.ThresholdNumericUpDown9.Name = "ThresholdNumericUpDown9";
            this.ThresholdNumericUpDown9.Size = new System.Drawing.Size(100, 20);
            this.ThresholdNumericUpDown9.TabIndex = 60;
            // 
            // ThresholdNumericUpDown10
            // 
            this.ThresholdNumericUpDown10.DigitsDisplayed = ((uint)(1u));
            this.ThresholdNumericUpDown10.Location = new System.Drawing.Point(375, 316);
            this.ThresholdNumericUpDown10.Name = "ThresholdNumericUpDown10";
            this.ThresholdNumericUpDown10.Size = new System.Drawing.Size(100, 20);
            this.ThresholdNumericUpDown10.TabIndex = 61;
            // 
            // RegexThresholdTagControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.TagTableLayoutPanel);
            this.Margin = new System.Windows.Forms.Padding(0);
            this.Name = "RegexThresholdTagControl";
            this.Size = new System.Drawing.Size(512, 484);
            this.Load += new System.EventHandler(this.RegexThresholdTagControl_Load);
            this.TagTableLayoutPanel.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ThresholdNumericUpDown10)).EndInit();
            this.ResumeLayout(false);

            }

        #endregion

        //-----------------------------------------------------------------------
        private System.Windows.Forms.TableLayoutPanel TagTableLayoutPanel;
        private System.Windows.Forms.CheckBox ThresholdItemEnableCheckBox1;
        private System.Windows.Forms.CheckBox ThresholdItemEnableCheckBox2;
        private System.Windows.Forms.CheckBox ThresholdItemEnableCheckBox3;
        private System.Windows.Forms.CheckBox ThresholdItemEnableCheckBox4;
        private System.Windows.Forms.CheckBox ThresholdItemEnableCheckBox5;
        private System.Windows.Forms.CheckBox ThresholdItemEnableCheckBox6;
        private System.Windows.Forms.CheckBox ThresholdItemEnableCheckBox7;
        private System.Windows.Forms.CheckBox ThresholdItemEnableCheckBox8;
        private System.Windows.Forms.CheckBox ThresholdItemEnableCheckBox9;
        private System.Windows.Forms.CheckBox ThresholdItemEnableCheckBox10;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label label10;
        private Predator.GUI.HighlightTextBox ThresholdTagTextBox1;
        private Predator.GUI.HighlightTextBox ThresholdTagTextBox2;
        private Predator.GUI.HighlightTextBox ThresholdTagTextBox3;
        private Predator.GUI.HighlightTextBox ThresholdTagTextBox4;
        private Predator.GUI.HighlightTextBox ThresholdTagTextBox5;
        private Predator.GUI.HighlightTextBox ThresholdTagTextBox6;
        private Predator.GUI.HighlightTextBox ThresholdTagTextBox7;
        private Predator.GUI.HighlightTextBox ThresholdTagTextBox8;
        private Predator.GUI.HighlightTextBox ThresholdTagTextBox9;
        private Predator.GUI.HighlightTextBox ThresholdTagTextBox10;
        private Predator.GUI.HighlightTextBox ThresholdOutputTextBox1;
        private Predator.GUI.HighlightTextBox ThresholdOutputTextBox2;
        private Predator.GUI.HighlightTextBox ThresholdOutputTextBox3;
        private Predator.GUI.HighlightTextBox ThresholdOutputTextBox4;
        private Predator.GUI.HighlightTextBox ThresholdOutputTextBox5;
        private Predator.GUI.HighlightTextBox ThresholdOutputTextBox6;
        private Predator.GUI.HighlightTextBox ThresholdOutputTextBox7;
        private Predator.GUI.HighlightTextBox ThresholdOutputTextBox8;
        private Predator.GUI.HighlightTextBox ThresholdOutputTextBox9;
        private Predator.GUI.HighlightTextBox ThresholdOutputTextBox10;
        private Predator.GUI.PredatorNumericUpDown ThresholdNumericUpDown1;
        private Predator.GUI.PredatorNumericUpDown ThresholdNumericUpDown2;
        private Predator.GUI.PredatorNumericUpDown ThresholdNumericUpDown3;
        private Predator.GUI.PredatorNumericUpDown ThresholdNumericUpDown4;
        private Predator.GUI.PredatorNumericUpDown ThresholdNumericUpDown5;
        private Predator.GUI.PredatorNumericUpDown ThresholdNumericUpDown6;
        private Predator.GUI.PredatorNumericUpDown ThresholdNumericUpDown7;
        private Predator.GUI.PredatorNumericUpDown ThresholdNumericUpDown8;
        private Predator.GUI.PredatorNumericUpDown ThresholdNumericUpDown9;
        private Predator.GUI.PredatorNumericUpDown ThresholdNumericUpDown10;
        private System.Windows.Forms.Button RegexTestButton1;
        private System.Windows.Forms.Button RegexTestButton2;
        private System.Windows.Forms.Button RegexTestButton3;
        private System.Windows.Forms.Button RegexTestButton4;
        private System.Windows.Forms.Button RegexTestButton5;
        private System.Windows.Forms.Button RegexTestButton6;
        private System.Windows.Forms.Button RegexTestButton7;
        private System.Windows.Forms.Button RegexTestButton8;
        private System.Windows.Forms.Button RegexTestButton9;
        private System.Windows.Forms.Button RegexTestButton10;
        }
    }
