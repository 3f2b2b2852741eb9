namespace FanucRobotComponent.GUIComponents
{
  partial class RegisterControl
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
      this.RegisterTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
      this.Output1RichTextBox = new Predator.GUI.HighlightTextBox();
      this.Output2RichTextBox = new Predator.GUI.HighlightTextBox();
      this.Output3RichTextBox = new Predator.GUI.HighlightTextBox();
      this.Output4RichTextBox = new Predator.GUI.HighlightTextBox();
      this.Output5RichTextBox = new Predator.GUI.HighlightTextBox();
      this.Output6RichTextBox = new Predator.GUI.HighlightTextBox();
      this.Output7RichTextBox = new Predator.GUI.HighlightTextBox();
      this.Output8RichTextBox = new Predator.GUI.HighlightTextBox();
      this.Output9RichTextBox = new Predator.GUI.HighlightTextBox();
      this.Output10RichTextBox = new Predator.GUI.HighlightTextBox();
      this.RegisterAddressLabel = new System.Windows.Forms.Label();
      this.OutputLabel = new System.Windows.Forms.Label();
      this.Register1CheckBox = new System.Windows.Forms.CheckBox();
      this.Register2CheckBox = new System.Windows.Forms.CheckBox();
      this.Register3CheckBox = new System.Windows.Forms.CheckBox();
      this.Register4CheckBox = new System.Windows.Forms.CheckBox();
      this.Register5CheckBox = new System.Windows.Forms.CheckBox();
      this.Register6CheckBox = new System.Windows.Forms.CheckBox();
      this.Register7CheckBox = new System.Windows.Forms.CheckBox();
      this.Register8CheckBox = new System.Windows.Forms.CheckBox();
      this.Register9CheckBox = new System.Windows.Forms.CheckBox();
      this.Register10CheckBox = new System.Windows.Forms.CheckBox();
      this.RegisterAddress1NumericUpDown = new System.Windows.Forms.NumericUpDown();
      this.RegisterAddress2NumericUpDown = new System.Windows.Forms.NumericUpDown();
      this.RegisterAddress3NumericUpDown = new System.Windows.Forms.NumericUpDown();
      this.RegisterAddress4NumericUpDown = new System.Windows.Forms.NumericUpDown();
      this.RegisterAddress5NumericUpDown = new System.Windows.Forms.NumericUpDown();
      this.RegisterAddress6NumericUpDown = new System.Windows.Forms.NumericUpDown();
      this.RegisterAddress7NumericUpDown = new System.Windows.Forms.NumericUpDown();
      this.RegisterAddress8NumericUpDown = new System.Windows.Forms.NumericUpDown();
      this.RegisterAddress9NumericUpDown = new System.Windows.Forms.NumericUpDown();
      this.RegisterAddress10NumericUpDown = new System.Windows.Forms.NumericUpDown();
      this.RegisterTableLayoutPanel.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress1NumericUpDown)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress2NumericUpDown)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress3NumericUpDown)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress4NumericUpDown)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress5NumericUpDown)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress6NumericUpDown)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress7NumericUpDown)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress8NumericUpDown)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress9NumericUpDown)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress10NumericUpDown)).BeginInit();
      this.SuspendLayout();
      // 
      // RegisterTableLayoutPanel
      // 
      this.RegisterTableLayoutPanel.ColumnCount = 3;
      this.RegisterTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125F));
      this.RegisterTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
      this.RegisterTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75F));
      this.RegisterTableLayoutPanel.Controls.Add(this.Output1RichTextBox, 2, 2);
      this.RegisterTableLayoutPanel.Controls.Add(this.Output2RichTextBox, 2, 3);
      this.RegisterTableLayoutPanel.Controls.Add(this.Output3RichTextBox, 2, 4);
      this.RegisterTableLayoutPanel.Controls.Add(this.Output4RichTextBox, 2, 5);
      this.RegisterTableLayoutPanel.Controls.Add(this.Output5RichTextBox, 2, 6);
      this.RegisterTableLayoutPanel.Controls.Add(this.Output6RichTextBox, 2, 7);
      this.RegisterTableLayoutPanel.Controls.Add(this.Output7RichTextBox, 2, 8);
      this.RegisterTableLayoutPanel.Controls.Add(this.Output8RichTextBox, 2, 9);
      this.RegisterTableLayoutPanel.Controls.Add(this.Output9RichTextBox, 2, 10);
      this.RegisterTableLayoutPanel.Controls.Add(this.Output10RichTextBox, 2, 11);
      this.RegisterTableLayoutPanel.Controls.Add(this.RegisterAddressLabel, 1, 1);
      this.RegisterTableLayoutPanel.Controls.Add(this.OutputLabel, 2, 1);
      this.RegisterTableLayoutPanel.Controls.Add(this.Register1CheckBox, 0, 2);
      this.RegisterTableLayoutPanel.Controls.Add(this.Register2CheckBox, 0, 3);
      this.RegisterTableLayoutPanel.Controls.Add(this.Register3CheckBox, 0, 4);
      this.RegisterTableLayoutPanel.Controls.Add(this.Register4CheckBox, 0, 5);
      this.RegisterTableLayoutPanel.Controls.Add(this.Register5CheckBox, 0, 6);
      this.RegisterTableLayoutPanel.Controls.Add(this.Register6CheckBox, 0, 7);
      this.RegisterTableLayoutPanel.Controls.Add(this.Register7CheckBox, 0, 8);
      this.RegisterTableLayoutPanel.Controls.Add(this.Register8CheckBox, 0, 9);
      this.RegisterTableLayoutPanel.Controls.Add(this.Register9CheckBox, 0, 10);
      this.RegisterTableLayoutPanel.Controls.Add(this.Register10CheckBox, 0, 11);
      this.RegisterTableLayoutPanel.Controls.Add(this.RegisterAddress1NumericUpDown, 1, 2);
      this.RegisterTableLayoutPanel.Controls.Add(this.RegisterAddress2NumericUpDown, 1, 3);
      this.RegisterTableLayoutPanel.Controls.Add(this.RegisterAddress3NumericUpDown, 1, 4);
      this.RegisterTableLayoutPanel.Controls.Add(this.RegisterAddress4NumericUpDown, 1, 5);
      this.RegisterTableLayoutPanel.Controls.Add(this.RegisterAddress5NumericUpDown, 1, 6);
      this.RegisterTableLayoutPanel.Controls.Add(this.RegisterAddress6NumericUpDown, 1, 7);
      this.RegisterTableLayoutPanel.Controls.Add(this.RegisterAddress7NumericUpDown, 1, 8);
      this.RegisterTableLayoutPanel.Controls.Add(this.RegisterAddress8NumericUpDown, 1, 9);
      this.RegisterTableLayoutPanel.Controls.Add(this.RegisterAddress9NumericUpDown, 1, 10);
      this.RegisterTableLayoutPanel.Controls.Add(this.RegisterAddress10NumericUpDown, 1, 11);
      this.RegisterTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
      this.RegisterTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
      this.RegisterTableLayoutPanel.Name = "RegisterTableLayoutPanel";
      this.RegisterTableLayoutPanel.RowCount = 13;
      this.RegisterTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.RegisterTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.RegisterTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.RegisterTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.RegisterTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.RegisterTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.RegisterTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.RegisterTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.RegisterTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.RegisterTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.RegisterTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.RegisterTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
      this.RegisterTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
      this.RegisterTableLayoutPanel.Size = new System.Drawing.Size(513, 343);
      this.RegisterTableLayoutPanel.TabIndex = 0;
      // 
      // Output1RichTextBox
      // 
      this.Output1RichTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
      this.Output1RichTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Output1RichTextBox.Location = new System.Drawing.Point(225, 43);
      this.Output1RichTextBox.Multiline = false;
      this.Output1RichTextBox.Name = "Output1RichTextBox";
      this.Output1RichTextBox.Size = new System.Drawing.Size(285, 21);
      this.Output1RichTextBox.TabIndex = 0;
      this.Output1RichTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
      // 
      // Output2RichTextBox
      // 
      this.Output2RichTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
      this.Output2RichTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Output2RichTextBox.Location = new System.Drawing.Point(225, 70);
      this.Output2RichTextBox.Multiline = false;
      this.Output2RichTextBox.Name = "Output2RichTextBox";
      this.Output2RichTextBox.Size = new System.Drawing.Size(285, 21);
      this.Output2RichTextBox.TabIndex = 1;
      this.Output2RichTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
      // 
      // Output3RichTextBox
      // 
      this.Output3RichTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
      this.Output3RichTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Output3RichTextBox.Location = new System.Drawing.Point(225, 97);
      this.Output3RichTextBox.Multiline = false;
      this.Output3RichTextBox.Name = "Output3RichTextBox";
      this.Output3RichTextBox.Size = new System.Drawing.Size(285, 21);
      this.Output3RichTextBox.TabIndex = 2;
      this.Output3RichTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
      // 
      // Output4RichTextBox
      // 
      this.Output4RichTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
      this.Output4RichTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Output4RichTextBox.Location = new System.Drawing.Point(225, 124);
      this.Output4RichTextBox.Multiline = false;
      this.Output4RichTextBox.Name = "Output4RichTextBox";
      this.Output4RichTextBox.Size = new System.Drawing.Size(285, 21);
      this.Output4RichTextBox.TabIndex = 3;
      this.Output4RichTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
      // 
      // Output5RichTextBox
      // 
      this.Output5RichTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
      this.Output5RichTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Output5RichTextBox.Location = new System.Drawing.Point(225, 151);
      this.Output5RichTextBox.Multiline = false;
      this.Output5RichTextBox.Name = "Output5RichTextBox";
      this.Output5RichTextBox.Size = new System.Drawing.Size(285, 21);
      this.Output5RichTextBox.TabIndex = 4;
      this.Output5RichTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
      // 
      // Output6RichTextBox
      // 
      this.Output6RichTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
      this.Output6RichTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Output6RichTextBox.Location = new System.Drawing.Point(225, 178);
      this.Output6RichTextBox.Multiline = false;
      this.Output6RichTextBox.Name = "Output6RichTextBox";
      this.Output6RichTextBox.Size = new System.Drawing.Size(285, 21);
      this.Output6RichTextBox.TabIndex = 5;
      this.Output6RichTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
      // 
      // Output7RichTextBox
      // 
      this.Output7RichTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
      this.Output7RichTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Output7RichTextBox.Location = new System.Drawing.Point(225, 205);
      this.Output7RichTextBox.Multiline = false;
      this.Output7RichTextBox.Name = "Output7RichTextBox";
      this.Output7RichTextBox.Size = new System.Drawing.Size(285, 21);
      this.Output7RichTextBox.TabIndex = 6;
      this.Output7RichTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
      // 
      // Output8RichTextBox
      // 
      this.Output8RichTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
      this.Output8RichTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Output8RichTextBox.Location = new System.Drawing.Point(225, 232);
      this.Output8RichTextBox.Multiline = false;
      this.Output8RichTextBox.Name = "Output8RichTextBox";
      this.Output8RichTextBox.Size = new System.Drawing.Size(285, 21);
      this.Output8RichTextBox.TabIndex = 7;
      this.Output8RichTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
      // 
      // Output9RichTextBox
      // 
      this.Output9RichTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
      this.Output9RichTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Output9RichTextBox.Location = new System.Drawing.Point(225, 259);
      this.Output9RichTextBox.Multiline = false;
      this.Output9RichTextBox.Name = "Output9RichTextBox";
      this.Output9RichTextBox.Size = new System.Drawing.Size(285, 21);
      this.Output9RichTextBox.TabIndex = 8;
      this.Output9RichTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
      // 
      // Output10RichTextBox
      // 
      this.Output10RichTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
      this.Output10RichTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Output10RichTextBox.Location = new System.Drawing.Point(225, 286);
      this.Output10RichTextBox.Multiline = false;
      this.Output10RichTextBox.Name = "Output10RichTextBox";
      this.Output10RichTextBox.Size = new System.Drawing.Size(285, 21);
      this.Output10RichTextBox.TabIndex = 9;
      this.Output10RichTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.Any_PropertyChanged);
      // 
      // RegisterAddressLabel
      // 
      this.RegisterAddressLabel.AutoSize = true;
      this.RegisterAddressLabel.Dock = System.Windows.Forms.DockStyle.Fill;
      this.RegisterAddressLabel.Location = new System.Drawing.Point(128, 20);
      this.RegisterAddressLabel.Name = "RegisterAddressLabel";
      this.RegisterAddressLabel.Size = new System.Drawing.Size(91, 20);
      this.RegisterAddressLabel.TabIndex = 10;
      this.RegisterAddressLabel.Text = "Register Address";
      this.RegisterAddressLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      // 
      // OutputLabel
      // 
      this.OutputLabel.AutoSize = true;
      this.OutputLabel.Dock = System.Windows.Forms.DockStyle.Fill;
      this.OutputLabel.Location = new System.Drawing.Point(225, 20);
      this.OutputLabel.Name = "OutputLabel";
      this.OutputLabel.Size = new System.Drawing.Size(285, 20);
      this.OutputLabel.TabIndex = 11;
      this.OutputLabel.Text = "Output";
      this.OutputLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
      // 
      // Register1CheckBox
      // 
      this.Register1CheckBox.AutoSize = true;
      this.Register1CheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register1CheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Register1CheckBox.Location = new System.Drawing.Point(3, 43);
      this.Register1CheckBox.Name = "Register1CheckBox";
      this.Register1CheckBox.Size = new System.Drawing.Size(119, 21);
      this.Register1CheckBox.TabIndex = 12;
      this.Register1CheckBox.Text = "1st Register";
      this.Register1CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register1CheckBox.UseVisualStyleBackColor = true;
      this.Register1CheckBox.CheckedChanged += new System.EventHandler(this.AnyCheckBox_CheckedChanged);
      // 
      // Register2CheckBox
      // 
      this.Register2CheckBox.AutoSize = true;
      this.Register2CheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register2CheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Register2CheckBox.Location = new System.Drawing.Point(3, 70);
      this.Register2CheckBox.Name = "Register2CheckBox";
      this.Register2CheckBox.Size = new System.Drawing.Size(119, 21);
      this.Register2CheckBox.TabIndex = 13;
      this.Register2CheckBox.Text = "2nd Register";
      this.Register2CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register2CheckBox.UseVisualStyleBackColor = true;
      this.Register2CheckBox.CheckedChanged += new System.EventHandler(this.AnyCheckBox_CheckedChanged);
      // 
      // Register3CheckBox
      // 
      this.Register3CheckBox.AutoSize = true;
      this.Register3CheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register3CheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Register3CheckBox.Location = new System.Drawing.Point(3, 97);
      this.Register3CheckBox.Name = "Register3CheckBox";
      this.Register3CheckBox.Size = new System.Drawing.Size(119, 21);
      this.Register3CheckBox.TabIndex = 14;
      this.Register3CheckBox.Text = "3rd Register";
      this.Register3CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register3CheckBox.UseVisualStyleBackColor = true;
      this.Register3CheckBox.CheckedChanged += new System.EventHandler(this.AnyCheckBox_CheckedChanged);
      // 
      // Register4CheckBox
      // 
      this.Register4CheckBox.AutoSize = true;
      this.Register4CheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register4CheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Register4CheckBox.Location = new System.Drawing.Point(3, 124);
      this.Register4CheckBox.Name = "Register4CheckBox";
      this.Register4CheckBox.Size = new System.Drawing.Size(119, 21);
      this.Register4CheckBox.TabIndex = 15;
      this.Register4CheckBox.Text = "4th Register";
      this.Register4CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register4CheckBox.UseVisualStyleBackColor = true;
      this.Register4CheckBox.CheckedChanged += new System.EventHandler(this.AnyCheckBox_CheckedChanged);
      // 
      // Register5CheckBox
      // 
      this.Register5CheckBox.AutoSize = true;
      this.Register5CheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register5CheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Register5CheckBox.Location = new System.Drawing.Point(3, 151);
      this.Register5CheckBox.Name = "Register5CheckBox";
      this.Register5CheckBox.Size = new System.Drawing.Size(119, 21);
      this.Register5CheckBox.TabIndex = 16;
      this.Register5CheckBox.Text = "5th Register";
      this.Register5CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register5CheckBox.UseVisualStyleBackColor = true;
      this.Register5CheckBox.CheckedChanged += new System.EventHandler(this.AnyCheckBox_CheckedChanged);
      // 
      // Register6CheckBox
      // 
      this.Register6CheckBox.AutoSize = true;
      this.Register6CheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register6CheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Register6CheckBox.Location = new System.Drawing.Point(3, 178);
      this.Register6CheckBox.Name = "Register6CheckBox";
      this.Register6CheckBox.Size = new System.Drawing.Size(119, 21);
      this.Register6CheckBox.TabIndex = 17;
      this.Register6CheckBox.Text = "6th Register";
      this.Register6CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register6CheckBox.UseVisualStyleBackColor = true;
      this.Register6CheckBox.CheckedChanged += new System.EventHandler(this.AnyCheckBox_CheckedChanged);
      // 
      // Register7CheckBox
      // 
      this.Register7CheckBox.AutoSize = true;
      this.Register7CheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register7CheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Register7CheckBox.Location = new System.Drawing.Point(3, 205);
      this.Register7CheckBox.Name = "Register7CheckBox";
      this.Register7CheckBox.Size = new System.Drawing.Size(119, 21);
      this.Register7CheckBox.TabIndex = 18;
      this.Register7CheckBox.Text = "7th Register";
      this.Register7CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register7CheckBox.UseVisualStyleBackColor = true;
      this.Register7CheckBox.CheckedChanged += new System.EventHandler(this.AnyCheckBox_CheckedChanged);
      // 
      // Register8CheckBox
      // 
      this.Register8CheckBox.AutoSize = true;
      this.Register8CheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register8CheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Register8CheckBox.Location = new System.Drawing.Point(3, 232);
      this.Register8CheckBox.Name = "Register8CheckBox";
      this.Register8CheckBox.Size = new System.Drawing.Size(119, 21);
      this.Register8CheckBox.TabIndex = 19;
      this.Register8CheckBox.Text = "8th Register";
      this.Register8CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register8CheckBox.UseVisualStyleBackColor = true;
      this.Register8CheckBox.CheckedChanged += new System.EventHandler(this.AnyCheckBox_CheckedChanged);
      // 
      // Register9CheckBox
      // 
      this.Register9CheckBox.AutoSize = true;
      this.Register9CheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register9CheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Register9CheckBox.Location = new System.Drawing.Point(3, 259);
      this.Register9CheckBox.Name = "Register9CheckBox";
      this.Register9CheckBox.Size = new System.Drawing.Size(119, 21);
      this.Register9CheckBox.TabIndex = 20;
      this.Register9CheckBox.Text = "9th Register";
      this.Register9CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register9CheckBox.UseVisualStyleBackColor = true;
      this.Register9CheckBox.CheckedChanged += new System.EventHandler(this.AnyCheckBox_CheckedChanged);
      // 
      // Register10CheckBox
      // 
      this.Register10CheckBox.AutoSize = true;
      this.Register10CheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register10CheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.Register10CheckBox.Location = new System.Drawing.Point(3, 286);
      this.Register10CheckBox.Name = "Register10CheckBox";
      this.Register10CheckBox.Size = new System.Drawing.Size(119, 21);
      this.Register10CheckBox.TabIndex = 21;
      this.Register10CheckBox.Text = "10th Register";
      this.Register10CheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
      this.Register10CheckBox.UseVisualStyleBackColor = true;
      this.Register10CheckBox.CheckedChanged += new System.EventHandler(this.AnyCheckBox_CheckedChanged);
      // 
      // RegisterAddress1NumericUpDown
      // 
      this.RegisterAddress1NumericUpDown.Dock = System.Windows.Forms.DockStyle.Fill;
      this.RegisterAddress1NumericUpDown.Location = new System.Drawing.Point(128, 43);
      this.RegisterAddress1NumericUpDown.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
      this.RegisterAddress1NumericUpDown.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress1NumericUpDown.Name = "RegisterAddress1NumericUpDown";
      this.RegisterAddress1NumericUpDown.Size = new System.Drawing.Size(91, 20);
      this.RegisterAddress1NumericUpDown.TabIndex = 22;
      this.RegisterAddress1NumericUpDown.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress1NumericUpDown.ValueChanged += new System.EventHandler(this.AnyNumericUpDown_ValueChanged);
      // 
      // RegisterAddress2NumericUpDown
      // 
      this.RegisterAddress2NumericUpDown.Dock = System.Windows.Forms.DockStyle.Fill;
      this.RegisterAddress2NumericUpDown.Location = new System.Drawing.Point(128, 70);
      this.RegisterAddress2NumericUpDown.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
      this.RegisterAddress2NumericUpDown.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress2NumericUpDown.Name = "RegisterAddress2NumericUpDown";
      this.RegisterAddress2NumericUpDown.Size = new System.Drawing.Size(91, 20);
      this.RegisterAddress2NumericUpDown.TabIndex = 23;
      this.RegisterAddress2NumericUpDown.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress2NumericUpDown.ValueChanged += new System.EventHandler(this.AnyNumericUpDown_ValueChanged);
      // 
      // RegisterAddress3NumericUpDown
      // 
      this.RegisterAddress3NumericUpDown.Dock = System.Windows.Forms.DockStyle.Fill;
      this.RegisterAddress3NumericUpDown.Location = new System.Drawing.Point(128, 97);
      this.RegisterAddress3NumericUpDown.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
      this.RegisterAddress3NumericUpDown.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress3NumericUpDown.Name = "RegisterAddress3NumericUpDown";
      this.RegisterAddress3NumericUpDown.Size = new System.Drawing.Size(91, 20);
      this.RegisterAddress3NumericUpDown.TabIndex = 24;
      this.RegisterAddress3NumericUpDown.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress3NumericUpDown.ValueChanged += new System.EventHandler(this.AnyNumericUpDown_ValueChanged);
      // 
      // RegisterAddress4NumericUpDown
      // 
      this.RegisterAddress4NumericUpDown.Dock = System.Windows.Forms.DockStyle.Fill;
      this.RegisterAddress4NumericUpDown.Location = new System.Drawing.Point(128, 124);
      this.RegisterAddress4NumericUpDown.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
      this.RegisterAddress4NumericUpDown.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress4NumericUpDown.Name = "RegisterAddress4NumericUpDown";
      this.RegisterAddress4NumericUpDown.Size = new System.Drawing.Size(91, 20);
      this.RegisterAddress4NumericUpDown.TabIndex = 25;
      this.RegisterAddress4NumericUpDown.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress4NumericUpDown.ValueChanged += new System.EventHandler(this.AnyNumericUpDown_ValueChanged);
      // 
      // RegisterAddress5NumericUpDown
      // 
      this.RegisterAddress5NumericUpDown.Dock = System.Windows.Forms.DockStyle.Fill;
      this.RegisterAddress5NumericUpDown.Location = new System.Drawing.Point(128, 151);
      this.RegisterAddress5NumericUpDown.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
      this.RegisterAddress5NumericUpDown.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress5NumericUpDown.Name = "RegisterAddress5NumericUpDown";
      this.RegisterAddress5NumericUpDown.Size = new System.Drawing.Size(91, 20);
      this.RegisterAddress5NumericUpDown.TabIndex = 26;
      this.RegisterAddress5NumericUpDown.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress5NumericUpDown.ValueChanged += new System.EventHandler(this.AnyNumericUpDown_ValueChanged);
      // 
      // RegisterAddress6NumericUpDown
      // 
      this.RegisterAddress6NumericUpDown.Dock = System.Windows.Forms.DockStyle.Fill;
      this.RegisterAddress6NumericUpDown.Location = new System.Drawing.Point(128, 178);
      this.RegisterAddress6NumericUpDown.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
      this.RegisterAddress6NumericUpDown.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress6NumericUpDown.Name = "RegisterAddress6NumericUpDown";
      this.RegisterAddress6NumericUpDown.Size = new System.Drawing.Size(91, 20);
      this.RegisterAddress6NumericUpDown.TabIndex = 27;
      this.RegisterAddress6NumericUpDown.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress6NumericUpDown.ValueChanged += new System.EventHandler(this.AnyNumericUpDown_ValueChanged);
      // 
      // RegisterAddress7NumericUpDown
      // 
      this.RegisterAddress7NumericUpDown.Dock = System.Windows.Forms.DockStyle.Fill;
      this.RegisterAddress7NumericUpDown.Location = new System.Drawing.Point(128, 205);
      this.RegisterAddress7NumericUpDown.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
      this.RegisterAddress7NumericUpDown.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress7NumericUpDown.Name = "RegisterAddress7NumericUpDown";
      this.RegisterAddress7NumericUpDown.Size = new System.Drawing.Size(91, 20);
      this.RegisterAddress7NumericUpDown.TabIndex = 28;
      this.RegisterAddress7NumericUpDown.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress7NumericUpDown.ValueChanged += new System.EventHandler(this.AnyNumericUpDown_ValueChanged);
      // 
      // RegisterAddress8NumericUpDown
      // 
      this.RegisterAddress8NumericUpDown.Dock = System.Windows.Forms.DockStyle.Fill;
      this.RegisterAddress8NumericUpDown.Location = new System.Drawing.Point(128, 232);
      this.RegisterAddress8NumericUpDown.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
      this.RegisterAddress8NumericUpDown.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress8NumericUpDown.Name = "RegisterAddress8NumericUpDown";
      this.RegisterAddress8NumericUpDown.Size = new System.Drawing.Size(91, 20);
      this.RegisterAddress8NumericUpDown.TabIndex = 29;
      this.RegisterAddress8NumericUpDown.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress8NumericUpDown.ValueChanged += new System.EventHandler(this.AnyNumericUpDown_ValueChanged);
      // 
      // RegisterAddress9NumericUpDown
      // 
      this.RegisterAddress9NumericUpDown.Dock = System.Windows.Forms.DockStyle.Fill;
      this.RegisterAddress9NumericUpDown.Location = new System.Drawing.Point(128, 259);
      this.RegisterAddress9NumericUpDown.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
      this.RegisterAddress9NumericUpDown.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress9NumericUpDown.Name = "RegisterAddress9NumericUpDown";
      this.RegisterAddress9NumericUpDown.Size = new System.Drawing.Size(91, 20);
      this.RegisterAddress9NumericUpDown.TabIndex = 30;
      this.RegisterAddress9NumericUpDown.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress9NumericUpDown.ValueChanged += new System.EventHandler(this.AnyNumericUpDown_ValueChanged);
      // 
      // RegisterAddress10NumericUpDown
      // 
      this.RegisterAddress10NumericUpDown.Dock = System.Windows.Forms.DockStyle.Fill;
      this.RegisterAddress10NumericUpDown.Location = new System.Drawing.Point(128, 286);
      this.RegisterAddress10NumericUpDown.Maximum = new decimal(new int[] {
            999,
            0,
            0,
            0});
      this.RegisterAddress10NumericUpDown.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress10NumericUpDown.Name = "RegisterAddress10NumericUpDown";
      this.RegisterAddress10NumericUpDown.Size = new System.Drawing.Size(91, 20);
      this.RegisterAddress10NumericUpDown.TabIndex = 31;
      this.RegisterAddress10NumericUpDown.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
      this.RegisterAddress10NumericUpDown.ValueChanged += new System.EventHandler(this.AnyNumericUpDown_ValueChanged);
      // 
      // RegisterControl
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.Controls.Add(this.RegisterTableLayoutPanel);
      this.Margin = new System.Windows.Forms.Padding(0);
      this.Name = "RegisterControl";
      this.Size = new System.Drawing.Size(513, 343);
      this.RegisterTableLayoutPanel.ResumeLayout(false);
      this.RegisterTableLayoutPanel.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress1NumericUpDown)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress2NumericUpDown)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress3NumericUpDown)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress4NumericUpDown)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress5NumericUpDown)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress6NumericUpDown)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress7NumericUpDown)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress8NumericUpDown)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress9NumericUpDown)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.RegisterAddress10NumericUpDown)).EndInit();
      this.ResumeLayout(false);

    }

    #endregion

    private System.Windows.Forms.TableLayoutPanel RegisterTableLayoutPanel;
    private Predator.GUI.HighlightTextBox Output1RichTextBox;
    private Predator.GUI.HighlightTextBox Output2RichTextBox;
    private Predator.GUI.HighlightTextBox Output3RichTextBox;
    private Predator.GUI.HighlightTextBox Output4RichTextBox;
    private Predator.GUI.HighlightTextBox Output5RichTextBox;
    private Predator.GUI.HighlightTextBox Output6RichTextBox;
    private Predator.GUI.HighlightTextBox Output7RichTextBox;
    private Predator.GUI.HighlightTextBox Output8RichTextBox;
    private Predator.GUI.HighlightTextBox Output9RichTextBox;
    private Predator.GUI.HighlightTextBox Output10RichTextBox;
    private System.Windows.Forms.Label RegisterAddressLabel;
    private System.Windows.Forms.Label OutputLabel;
    private System.Windows.Forms.CheckBox Register1CheckBox;
    private System.Windows.Forms.CheckBox Register2CheckBox;
    private System.Windows.Forms.CheckBox Register3CheckBox;
    private System.Windows.Forms.CheckBox Register4CheckBox;
    private System.Windows.Forms.CheckBox Register5CheckBox;
    private System.Windows.Forms.CheckBox Register6CheckBox;
    private System.Windows.Forms.CheckBox Register7CheckBox;
    private System.Windows.Forms.CheckBox Register8CheckBox;
    private System.Windows.Forms.CheckBox Register9CheckBox;
    private System.Windows.Forms.CheckBox Register10CheckBox;
    private System.Windows.Forms.NumericUpDown RegisterAddress1NumericUpDown;
    private System.Windows.Forms.NumericUpDown RegisterAddress2NumericUpDown;
    private System.Windows.Forms.NumericUpDown RegisterAddress3NumericUpDown;
    private System.Windows.Forms.NumericUpDown RegisterAddress4NumericUpDown;
    private System.Windows.Forms.NumericUpDown RegisterAddress5NumericUpDown;
    private System.Windows.Forms.NumericUpDown RegisterAddress6NumericUpDown;
    private System.Windows.Forms.NumericUpDown RegisterAddress7NumericUpDown;
    private System.Windows.Forms.NumericUpDown RegisterAddress8NumericUpDown;
    private System.Windows.Forms.NumericUpDown RegisterAddress9NumericUpDown;
    private System.Windows.Forms.NumericUpDown RegisterAddress10NumericUpDown;
  }
}
