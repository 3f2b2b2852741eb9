namespace TextFileComponent.GUIComponents
{
    partial class RegexTagControl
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

        private static string[] CreateHighlightTexts()
        {
            return new string[] {
                "\\Value",
                "\\Value1",
                "\\Value2",
                "\\Value3",
                "\\Value4",
                "\\Value5",
                "\\Value6",
                "\\Value7",
                "\\Value8",
                "\\Value9",
                "\\10",
                "\\13"};
        }

        private static string[] CreateHighlightRegexs()
        {
            return new string[] {
                "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
                "\\\\ScaledValue1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
                "\\\\ScaledValue2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
                "\\\\ScaledValue3\\((\\+|\\-)?\\d*\\.?\\d+\\)",
                "\\\\ScaledValue4\\((\\+|\\-)?\\d*\\.?\\d+\\)",
                "\\\\ScaledValue5\\((\\+|\\-)?\\d*\\.?\\d+\\)",
                "\\\\ScaledValue6\\((\\+|\\-)?\\d*\\.?\\d+\\)",
                "\\\\ScaledValue7\\((\\+|\\-)?\\d*\\.?\\d+\\)",
                "\\\\ScaledValue8\\((\\+|\\-)?\\d*\\.?\\d+\\)",
                "\\\\ScaledValue9\\((\\+|\\-)?\\d*\\.?\\d+\\)"};
        }

        private void SetupRegexTextBox(Predator.GUI.HighlightTextBox textBox, string name, int y, int tabIndex)
        {
            textBox.AutoHighlightColor = System.Drawing.Color.Blue;
            textBox.Dock = System.Windows.Forms.DockStyle.Fill;
            textBox.Location = new System.Drawing.Point(98, y);
            textBox.Multiline = false;
            textBox.Name = name;
            textBox.Size = new System.Drawing.Size(187, 24);
            textBox.TabIndex = tabIndex;
            textBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyControl_PropertyChanged);
        }

        private void SetupOutputTextBox(Predator.GUI.HighlightTextBox textBox, string name, int y, int tabIndex)
        {
            textBox.AutoHighlightColor = System.Drawing.Color.Blue;
            textBox.Dock = System.Windows.Forms.DockStyle.Fill;
            textBox.HighlightTexts.AddRange(CreateHighlightTexts());
            textBox.HighlightRegexs.AddRange(CreateHighlightRegexs());
            textBox.Location = new System.Drawing.Point(291, y);
            textBox.Multiline = false;
            textBox.Name = name;
            textBox.Size = new System.Drawing.Size(187, 24);
            textBox.TabIndex = tabIndex;
            textBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyControl_PropertyChanged);
        }

        private void SetupTestButton(System.Windows.Forms.Button button, string name, int y, int tabIndex)
        {
            button.Dock = System.Windows.Forms.DockStyle.Fill;
            button.Location = new System.Drawing.Point(481, y);
            button.Margin = new System.Windows.Forms.Padding(0);
            button.Name = name;
            button.Size = new System.Drawing.Size(31, 30);
            button.TabIndex = tabIndex;
            button.Text = "...";
            button.UseVisualStyleBackColor = true;
            button.Click += new System.EventHandler(this.BrowseItemButton_Click);
        }

        private void SetupEnableCheckBox(System.Windows.Forms.CheckBox checkBox, string name, int y, int tabIndex, string text)
        {
            checkBox.Dock = System.Windows.Forms.DockStyle.Fill;
            checkBox.Location = new System.Drawing.Point(3, y);
            checkBox.Name = name;
            checkBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            checkBox.Size = new System.Drawing.Size(89, 24);
            checkBox.TabIndex = tabIndex;
            checkBox.Text = text;
            checkBox.UseVisualStyleBackColor = true;
        }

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
            this.ItemEnableCheckBox1 = new System.Windows.Forms.CheckBox();
            this.ItemEnableCheckBox2 = new System.Windows.Forms.CheckBox();
            this.ItemEnableCheckBox3 = new System.Windows.Forms.CheckBox();
            this.ItemEnableCheckBox4 = new System.Windows.Forms.CheckBox();
            this.ItemEnableCheckBox5 = new System.Windows.Forms.CheckBox();
            this.ItemEnableCheckBox6 = new System.Windows.Forms.CheckBox();
            this.ItemEnableCheckBox7 = new System.Windows.Forms.CheckBox();
            this.ItemEnableCheckBox8 = new System.Windows.Forms.CheckBox();
            this.ItemEnableCheckBox9 = new System.Windows.Forms.CheckBox();
            this.ItemEnableCheckBox10 = new System.Windows.Forms.CheckBox();
            this.RegexLabel = new System.Windows.Forms.Label();
            this.OutputLabel = new System.Windows.Forms.Label();
            this.RegexTextBox1 = new Predator.GUI.HighlightTextBox();
            this.RegexTextBox2 = new Predator.GUI.HighlightTextBox();
            this.RegexTextBox3 = new Predator.GUI.HighlightTextBox();
            this.RegexTextBox4 = new Predator.GUI.HighlightTextBox();
            this.RegexTextBox5 = new Predator.GUI.HighlightTextBox();
            this.RegexTextBox6 = new Predator.GUI.HighlightTextBox();
            this.RegexTextBox7 = new Predator.GUI.HighlightTextBox();
            this.RegexTextBox8 = new Predator.GUI.HighlightTextBox();
            this.RegexTextBox9 = new Predator.GUI.HighlightTextBox();
            this.RegexTextBox10 = new Predator.GUI.HighlightTextBox();
            this.OutputTextBox1 = new Predator.GUI.HighlightTextBox();
            this.OutputTextBox2 = new Predator.GUI.HighlightTextBox();
            this.OutputTextBox3 = new Predator.GUI.HighlightTextBox();
            this.OutputTextBox4 = new Predator.GUI.HighlightTextBox();
            this.OutputTextBox5 = new Predator.GUI.HighlightTextBox();
            this.OutputTextBox6 = new Predator.GUI.HighlightTextBox();
            this.OutputTextBox7 = new Predator.GUI.HighlightTextBox();
            this.OutputTextBox8 = new Predator.GUI.HighlightTextBox();
            this.OutputTextBox9 = new Predator.GUI.HighlightTextBox();
            this.OutputTextBox10 = new Predator.GUI.HighlightTextBox();
            this.RegexTestButton1 = new System.Windows.Forms.Button();
            this.TagTableLayoutPanel.SuspendLayout();
            this.SuspendLayout();
            // 
            // TagTableLayoutPanel
            // 
            this.TagTableLayoutPanel.BackColor = System.Drawing.SystemColors.Control;
            this.TagTableLayoutPanel.ColumnCount = 4;
            this.TagTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 95F));
            this.TagTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.TagTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.TagTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 31F));
            this.TagTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton10, 3, 11);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton9, 3, 10);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton8, 3, 9);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton7, 3, 8);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton6, 3, 7);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton5, 3, 6);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton4, 3, 5);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton3, 3, 4);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton2, 3, 3);
            this.TagTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox1, 0, 2);
            this.TagTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox2, 0, 3);
            this.TagTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox3, 0, 4);
            this.TagTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox4, 0, 5);
            this.TagTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox5, 0, 6);
            this.TagTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox6, 0, 7);
            this.TagTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox7, 0, 8);
            this.TagTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox8, 0, 9);
            this.TagTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox9, 0, 10);
            this.TagTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox10, 0, 11);
            this.TagTableLayoutPanel.Controls.Add(this.RegexLabel, 1, 1);
            this.TagTableLayoutPanel.Controls.Add(this.OutputLabel, 2, 1);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTextBox1, 1, 2);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTextBox2, 1, 3);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTextBox3, 1, 4);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTextBox4, 1, 5);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTextBox5, 1, 6);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTextBox6, 1, 7);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTextBox7, 1, 8);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTextBox8, 1, 9);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTextBox9, 1, 10);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTextBox10, 1, 11);
            this.TagTableLayoutPanel.Controls.Add(this.OutputTextBox1, 2, 2);
            this.TagTableLayoutPanel.Controls.Add(this.OutputTextBox2, 2, 3);
            this.TagTableLayoutPanel.Controls.Add(this.OutputTextBox3, 2, 4);
            this.TagTableLayoutPanel.Controls.Add(this.OutputTextBox4, 2, 5);
            this.TagTableLayoutPanel.Controls.Add(this.OutputTextBox5, 2, 6);
            this.TagTableLayoutPanel.Controls.Add(this.OutputTextBox6, 2, 7);
            this.TagTableLayoutPanel.Controls.Add(this.OutputTextBox7, 2, 8);
            this.TagTableLayoutPanel.Controls.Add(this.OutputTextBox8, 2, 9);
            this.TagTableLayoutPanel.Controls.Add(this.OutputTextBox9, 2, 10);
            this.TagTableLayoutPanel.Controls.Add(this.OutputTextBox10, 2, 11);
            this.TagTableLayoutPanel.Controls.Add(this.RegexTestButton1, 3, 2);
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
            this.TagTableLayoutPanel.TabIndex = 1;
            // 
            // RegexTestButton2 .. RegexTestButton10
            // 
            SetupTestButton(this.RegexTestButton10, "RegexTestButton10", 313, 61);
            SetupTestButton(this.RegexTestButton9, "RegexTestButton9", 283, 60);
            SetupTestButton(this.RegexTestButton8, "RegexTestButton8", 253, 59);
            SetupTestButton(this.RegexTestButton7, "RegexTestButton7", 223, 58);
            SetupTestButton(this.RegexTestButton6, "RegexTestButton6", 193, 57);
            SetupTestButton(this.RegexTestButton5, "RegexTestButton5", 163, 56);
            SetupTestButton(this.RegexTestButton4, "RegexTestButton4", 133, 55);
            SetupTestButton(this.RegexTestButton3, "RegexTestButton3", 103, 54);
            SetupTestButton(this.RegexTestButton2, "RegexTestButton2", 73, 53);
            // 
            // ItemEnableCheckBox1 .. ItemEnableCheckBox10
            // 
            SetupEnableCheckBox(this.ItemEnableCheckBox1, "ItemEnableCheckBox1", 46, 4, "Item 1");
            SetupEnableCheckBox(this.ItemEnableCheckBox2, "ItemEnableCheckBox2", 76, 9, "Item 2");
            SetupEnableCheckBox(this.ItemEnableCheckBox3, "ItemEnableCheckBox3", 106, 14, "Item 3");
            SetupEnableCheckBox(this.ItemEnableCheckBox4, "ItemEnableCheckBox4", 136, 19, "Item 4");
            SetupEnableCheckBox(this.ItemEnableCheckBox5, "ItemEnableCheckBox5", 166, 24, "Item 5");
            SetupEnableCheckBox(this.ItemEnableCheckBox6, "ItemEnableCheckBox6", 196, 29, "Item 6");
            SetupEnableCheckBox(this.ItemEnableCheckBox7, "ItemEnableCheckBox7", 226, 34, "Item 7");
            SetupEnableCheckBox(this.ItemEnableCheckBox8, "ItemEnableCheckBox8", 256, 39, "Item 8");
            SetupEnableCheckBox(this.ItemEnableCheckBox9, "ItemEnableCheckBox9", 286, 44, "Item 9");
            SetupEnableCheckBox(this.ItemEnableCheckBox10, "ItemEnableCheckBox10", 316, 49, "Item 10");
            // 
            // RegexLabel
            // 
            this.RegexLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.RegexLabel.ForeColor = System.Drawing.Color.Blue;
            this.RegexLabel.Location = new System.Drawing.Point(98, 20);
            this.RegexLabel.Name = "RegexLabel";
            this.RegexLabel.Size = new System.Drawing.Size(187, 23);
            this.RegexLabel.TabIndex = 0;
            this.RegexLabel.Text = "Regex";
            this.RegexLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // OutputLabel
            // 
            this.OutputLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.OutputLabel.ForeColor = System.Drawing.Color.Blue;
            this.OutputLabel.Location = new System.Drawing.Point(291, 20);
            this.OutputLabel.Name = "OutputLabel";
            this.OutputLabel.Size = new System.Drawing.Size(187, 23);
            this.OutputLabel.TabIndex = 1;
            this.OutputLabel.Text = "Output";
            this.OutputLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // RegexTextBox1 .. RegexTextBox10
            // 
            SetupRegexTextBox(this.RegexTextBox1, "RegexTextBox1", 46, 5);
            SetupRegexTextBox(this.RegexTextBox2, "RegexTextBox2", 76, 10);
            SetupRegexTextBox(this.RegexTextBox3, "RegexTextBox3", 106, 15);
            SetupRegexTextBox(this.RegexTextBox4, "RegexTextBox4", 136, 20);
            SetupRegexTextBox(this.RegexTextBox5, "RegexTextBox5", 166, 25);
            SetupRegexTextBox(this.RegexTextBox6, "RegexTextBox6", 196, 30);
            SetupRegexTextBox(this.RegexTextBox7, "RegexTextBox7", 226, 35);
            SetupRegexTextBox(this.RegexTextBox8, "RegexTextBox8", 256, 40);
            SetupRegexTextBox(this.RegexTextBox9, "RegexTextBox9", 286, 45);
            SetupRegexTextBox(this.RegexTextBox10, "RegexTextBox10", 316, 50);
            // 
            // OutputTextBox1 .. OutputTextBox10
            // 
            SetupOutputTextBox(this.OutputTextBox1, "OutputTextBox1", 46, 6);
            SetupOutputTextBox(this.OutputTextBox2, "OutputTextBox2", 76, 11);
            SetupOutputTextBox(this.OutputTextBox3, "OutputTextBox3", 106, 16);
            SetupOutputTextBox(this.OutputTextBox4, "OutputTextBox4", 136, 21);
            SetupOutputTextBox(this.OutputTextBox5, "OutputTextBox5", 166, 26);
            SetupOutputTextBox(this.OutputTextBox6, "OutputTextBox6", 196, 31);
            SetupOutputTextBox(this.OutputTextBox7, "OutputTextBox7", 226, 36);
            SetupOutputTextBox(this.OutputTextBox8, "OutputTextBox8", 256, 41);
            SetupOutputTextBox(this.OutputTextBox9, "OutputTextBox9", 286, 46);
            SetupOutputTextBox(this.OutputTextBox10, "OutputTextBox10", 316, 51);
            // 
            // RegexTestButton1
            // 
            SetupTestButton(this.RegexTestButton1, "RegexTestButton1", 43, 52);
            // 
            // RegexTagControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.TagTableLayoutPanel);
            this.Margin = new System.Windows.Forms.Padding(0);
            this.Name = "RegexTagControl";
            this.Size = new System.Drawing.Size(512, 484);
            this.Load += new System.EventHandler(this.RegexTagControl_Load);
            this.TagTableLayoutPanel.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.TableLayoutPanel TagTableLayoutPanel;
        private System.Windows.Forms.Button RegexTestButton10;
        private System.Windows.Forms.Button RegexTestButton9;
        private System.Windows.Forms.Button RegexTestButton8;
        private System.Windows.Forms.Button RegexTestButton7;
        private System.Windows.Forms.Button RegexTestButton6;
        private System.Windows.Forms.Button RegexTestButton5;
        private System.Windows.Forms.Button RegexTestButton4;
        private System.Windows.Forms.Button RegexTestButton3;
        private System.Windows.Forms.Button RegexTestButton2;
        private System.Windows.Forms.CheckBox ItemEnableCheckBox1;
        private System.Windows.Forms.CheckBox ItemEnableCheckBox2;
        private System.Windows.Forms.CheckBox ItemEnableCheckBox3;
        private System.Windows.Forms.CheckBox ItemEnableCheckBox4;
        private System.Windows.Forms.CheckBox ItemEnableCheckBox5;
        private System.Windows.Forms.CheckBox ItemEnableCheckBox6;
        private System.Windows.Forms.CheckBox ItemEnableCheckBox7;
        private System.Windows.Forms.CheckBox ItemEnableCheckBox8;
        private System.Windows.Forms.CheckBox ItemEnableCheckBox9;
        private System.Windows.Forms.CheckBox ItemEnableCheckBox10;
        private System.Windows.Forms.Label RegexLabel;
        private System.Windows.Forms.Label OutputLabel;
        private Predator.GUI.HighlightTextBox RegexTextBox1;
        private Predator.GUI.HighlightTextBox RegexTextBox2;
        private Predator.GUI.HighlightTextBox RegexTextBox3;
        private Predator.GUI.HighlightTextBox RegexTextBox4;
        private Predator.GUI.HighlightTextBox RegexTextBox5;
        private Predator.GUI.HighlightTextBox RegexTextBox6;
        private Predator.GUI.HighlightTextBox RegexTextBox7;
        private Predator.GUI.HighlightTextBox RegexTextBox8;
        private Predator.GUI.HighlightTextBox RegexTextBox9;
        private Predator.GUI.HighlightTextBox RegexTextBox10;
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
        private System.Windows.Forms.Button RegexTestButton1;
    }
}
