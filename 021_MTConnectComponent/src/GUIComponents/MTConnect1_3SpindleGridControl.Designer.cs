namespace MTConnectComponent.GUIComponents
{
	partial class MTConnect1_3SpindleGridControl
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
			this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
			this.SpindleNameTextBox = new System.Windows.Forms.TextBox();
			this.SpindleNameLabel = new System.Windows.Forms.Label();
			this.label5 = new System.Windows.Forms.Label();
			this.label6 = new System.Windows.Forms.Label();
			this.label7 = new System.Windows.Forms.Label();
			this.label8 = new System.Windows.Forms.Label();
			this.label9 = new System.Windows.Forms.Label();
			this.label10 = new System.Windows.Forms.Label();
			this.label11 = new System.Windows.Forms.Label();
			this.label12 = new System.Windows.Forms.Label();
			this.label13 = new System.Windows.Forms.Label();
			this.label14 = new System.Windows.Forms.Label();
			this.label15 = new System.Windows.Forms.Label();
			this.AutoReadyTextBox = new Predator.GUI.HighlightTextBox();
			this.ManualReadyTextBox = new Predator.GUI.HighlightTextBox();
			this.MDIReadyTextBox = new Predator.GUI.HighlightTextBox();
			this.SemiAutoReadyTextBox = new Predator.GUI.HighlightTextBox();
			this.EditReadyTextBox = new Predator.GUI.HighlightTextBox();
			this.SingleBlockReadyTextBox = new Predator.GUI.HighlightTextBox();
			this.AutoActiveTextBox = new Predator.GUI.HighlightTextBox();
			this.ManualActiveTextBox = new Predator.GUI.HighlightTextBox();
			this.MDIActiveTextBox = new Predator.GUI.HighlightTextBox();
			this.SemiAutoActiveTextBox = new Predator.GUI.HighlightTextBox();
			this.EditActiveTextBox = new Predator.GUI.HighlightTextBox();
			this.SingleBlockActiveTextBox = new Predator.GUI.HighlightTextBox();
			this.AutoInterruptedTextBox = new Predator.GUI.HighlightTextBox();
			this.ManualInterruptedTextBox = new Predator.GUI.HighlightTextBox();
			this.MDIInterruptedTextBox = new Predator.GUI.HighlightTextBox();
			this.SemiAutoInterruptedTextBox = new Predator.GUI.HighlightTextBox();
			this.EditInterruptedTextBox = new Predator.GUI.HighlightTextBox();
			this.SingleBlockInterruptedTextBox = new Predator.GUI.HighlightTextBox();
			this.AutoFeedHoldTextBox = new Predator.GUI.HighlightTextBox();
			this.ManualFeedHoldTextBox = new Predator.GUI.HighlightTextBox();
			this.MDIFeedHoldTextBox = new Predator.GUI.HighlightTextBox();
			this.SemiAutoFeedHoldTextBox = new Predator.GUI.HighlightTextBox();
			this.EditFeedHoldTextBox = new Predator.GUI.HighlightTextBox();
			this.SingleBlockFeedHoldTextBox = new Predator.GUI.HighlightTextBox();
			this.AutoPrgStoppedTextBox = new Predator.GUI.HighlightTextBox();
			this.ManualPrgStoppedTextBox = new Predator.GUI.HighlightTextBox();
			this.MDIPrgStoppedTextBox = new Predator.GUI.HighlightTextBox();
			this.SemiAutoPrgStoppedTextBox = new Predator.GUI.HighlightTextBox();
			this.EditPrgStoppedTextBox = new Predator.GUI.HighlightTextBox();
			this.SingleBlockPrgStoppedTextBox = new Predator.GUI.HighlightTextBox();
			this.AutoPrgCompletedTextBox = new Predator.GUI.HighlightTextBox();
			this.AutoPrgOptionalStopTextBox = new Predator.GUI.HighlightTextBox();
			this.AutoStoppedTextBox = new Predator.GUI.HighlightTextBox();
			this.ManualStoppedTextBox = new Predator.GUI.HighlightTextBox();
			this.MDIStoppedTextBox = new Predator.GUI.HighlightTextBox();
			this.SemiAutoStoppedTextBox = new Predator.GUI.HighlightTextBox();
			this.EditStoppedTextBox = new Predator.GUI.HighlightTextBox();
			this.SingleBlockStoppedTextBox = new Predator.GUI.HighlightTextBox();
			this.ManualPrgCompletedTextBox = new Predator.GUI.HighlightTextBox();
			this.ManualPrgOptionalStopTextBox = new Predator.GUI.HighlightTextBox();
			this.MDIPrgCompletedTextBox = new Predator.GUI.HighlightTextBox();
			this.MDIPrgOptionalStopTextBox = new Predator.GUI.HighlightTextBox();
			this.SemiAutoPrgCompletedTextBox = new Predator.GUI.HighlightTextBox();
			this.SemiAutoPrgOptionalStopTextBox = new Predator.GUI.HighlightTextBox();
			this.EditPrgCompletedTextBox = new Predator.GUI.HighlightTextBox();
			this.EditPrgOptionalStopTextBox = new Predator.GUI.HighlightTextBox();
			this.SingleBlockPrgCompletedTextBox = new Predator.GUI.HighlightTextBox();
			this.SingleBlockPrgOptionalStopTextBox = new Predator.GUI.HighlightTextBox();
			this.label1 = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
			this.tableLayoutPanel1.SuspendLayout();
			this.SuspendLayout();
			// 
			// tableLayoutPanel1
			// 
			this.tableLayoutPanel1.ColumnCount = 7;
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125F));
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667F));
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667F));
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667F));
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667F));
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667F));
			this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667F));
			this.tableLayoutPanel1.Controls.Add(this.SpindleNameTextBox, 1, 0);
			this.tableLayoutPanel1.Controls.Add(this.SpindleNameLabel, 0, 0);
			this.tableLayoutPanel1.Controls.Add(this.label5, 1, 1);
			this.tableLayoutPanel1.Controls.Add(this.label6, 2, 1);
			this.tableLayoutPanel1.Controls.Add(this.label7, 3, 1);
			this.tableLayoutPanel1.Controls.Add(this.label8, 4, 1);
			this.tableLayoutPanel1.Controls.Add(this.label9, 5, 1);
			this.tableLayoutPanel1.Controls.Add(this.label10, 6, 1);
			this.tableLayoutPanel1.Controls.Add(this.label11, 0, 2);
			this.tableLayoutPanel1.Controls.Add(this.label12, 0, 3);
			this.tableLayoutPanel1.Controls.Add(this.label13, 0, 4);
			this.tableLayoutPanel1.Controls.Add(this.label14, 0, 6);
			this.tableLayoutPanel1.Controls.Add(this.label15, 0, 7);
			this.tableLayoutPanel1.Controls.Add(this.AutoReadyTextBox, 1, 2);
			this.tableLayoutPanel1.Controls.Add(this.ManualReadyTextBox, 2, 2);
			this.tableLayoutPanel1.Controls.Add(this.MDIReadyTextBox, 3, 2);
			this.tableLayoutPanel1.Controls.Add(this.SemiAutoReadyTextBox, 4, 2);
			this.tableLayoutPanel1.Controls.Add(this.EditReadyTextBox, 5, 2);
			this.tableLayoutPanel1.Controls.Add(this.SingleBlockReadyTextBox, 6, 2);
			this.tableLayoutPanel1.Controls.Add(this.AutoActiveTextBox, 1, 3);
			this.tableLayoutPanel1.Controls.Add(this.ManualActiveTextBox, 2, 3);
			this.tableLayoutPanel1.Controls.Add(this.MDIActiveTextBox, 3, 3);
			this.tableLayoutPanel1.Controls.Add(this.SemiAutoActiveTextBox, 4, 3);
			this.tableLayoutPanel1.Controls.Add(this.EditActiveTextBox, 5, 3);
			this.tableLayoutPanel1.Controls.Add(this.SingleBlockActiveTextBox, 6, 3);
			this.tableLayoutPanel1.Controls.Add(this.AutoInterruptedTextBox, 1, 4);
			this.tableLayoutPanel1.Controls.Add(this.ManualInterruptedTextBox, 2, 4);
			this.tableLayoutPanel1.Controls.Add(this.MDIInterruptedTextBox, 3, 4);
			this.tableLayoutPanel1.Controls.Add(this.SemiAutoInterruptedTextBox, 4, 4);
			this.tableLayoutPanel1.Controls.Add(this.EditInterruptedTextBox, 5, 4);
			this.tableLayoutPanel1.Controls.Add(this.SingleBlockInterruptedTextBox, 6, 4);
			this.tableLayoutPanel1.Controls.Add(this.AutoFeedHoldTextBox, 1, 6);
			this.tableLayoutPanel1.Controls.Add(this.ManualFeedHoldTextBox, 2, 6);
			this.tableLayoutPanel1.Controls.Add(this.MDIFeedHoldTextBox, 3, 6);
			this.tableLayoutPanel1.Controls.Add(this.SemiAutoFeedHoldTextBox, 4, 6);
			this.tableLayoutPanel1.Controls.Add(this.EditFeedHoldTextBox, 5, 6);
			this.tableLayoutPanel1.Controls.Add(this.SingleBlockFeedHoldTextBox, 6, 6);
			this.tableLayoutPanel1.Controls.Add(this.AutoPrgStoppedTextBox, 1, 7);
			this.tableLayoutPanel1.Controls.Add(this.ManualPrgStoppedTextBox, 2, 7);
			this.tableLayoutPanel1.Controls.Add(this.MDIPrgStoppedTextBox, 3, 7);
			this.tableLayoutPanel1.Controls.Add(this.SemiAutoPrgStoppedTextBox, 4, 7);
			this.tableLayoutPanel1.Controls.Add(this.EditPrgStoppedTextBox, 5, 7);
			this.tableLayoutPanel1.Controls.Add(this.SingleBlockPrgStoppedTextBox, 6, 7);
			this.tableLayoutPanel1.Controls.Add(this.AutoPrgCompletedTextBox, 1, 9);
			this.tableLayoutPanel1.Controls.Add(this.AutoPrgOptionalStopTextBox, 1, 10);
			this.tableLayoutPanel1.Controls.Add(this.AutoStoppedTextBox, 1, 5);
			this.tableLayoutPanel1.Controls.Add(this.ManualStoppedTextBox, 2, 5);
			this.tableLayoutPanel1.Controls.Add(this.MDIStoppedTextBox, 3, 5);
			this.tableLayoutPanel1.Controls.Add(this.SemiAutoStoppedTextBox, 4, 5);
			this.tableLayoutPanel1.Controls.Add(this.EditStoppedTextBox, 5, 5);
			this.tableLayoutPanel1.Controls.Add(this.SingleBlockStoppedTextBox, 6, 5);
			this.tableLayoutPanel1.Controls.Add(this.ManualPrgCompletedTextBox, 2, 9);
			this.tableLayoutPanel1.Controls.Add(this.ManualPrgOptionalStopTextBox, 2, 10);
			this.tableLayoutPanel1.Controls.Add(this.MDIPrgCompletedTextBox, 3, 9);
			this.tableLayoutPanel1.Controls.Add(this.MDIPrgOptionalStopTextBox, 3, 10);
			this.tableLayoutPanel1.Controls.Add(this.SemiAutoPrgCompletedTextBox, 4, 9);
			this.tableLayoutPanel1.Controls.Add(this.SemiAutoPrgOptionalStopTextBox, 4, 10);
			this.tableLayoutPanel1.Controls.Add(this.EditPrgCompletedTextBox, 5, 9);
			this.tableLayoutPanel1.Controls.Add(this.EditPrgOptionalStopTextBox, 5, 10);
			this.tableLayoutPanel1.Controls.Add(this.SingleBlockPrgCompletedTextBox, 6, 9);
			this.tableLayoutPanel1.Controls.Add(this.SingleBlockPrgOptionalStopTextBox, 6, 10);
			this.tableLayoutPanel1.Controls.Add(this.label1, 0, 9);
			this.tableLayoutPanel1.Controls.Add(this.label2, 0, 10);
			this.tableLayoutPanel1.Controls.Add(this.label3, 0, 5);
			this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tableLayoutPanel1.Location = new System.Drawing.Point(0, 0);
			this.tableLayoutPanel1.Margin = new System.Windows.Forms.Padding(0);
			this.tableLayoutPanel1.Name = "tableLayoutPanel1";
			this.tableLayoutPanel1.RowCount = 12;
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26F));
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.tableLayoutPanel1.Size = new System.Drawing.Size(596, 354);
			this.tableLayoutPanel1.TabIndex = 2;
			// 
			// SpindleNameTextBox
			// 
			this.tableLayoutPanel1.SetColumnSpan(this.SpindleNameTextBox, 3);
			this.SpindleNameTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SpindleNameTextBox.Location = new System.Drawing.Point(128, 3);
			this.SpindleNameTextBox.Name = "SpindleNameTextBox";
			this.SpindleNameTextBox.Size = new System.Drawing.Size(228, 20);
			this.SpindleNameTextBox.TabIndex = 63;
			this.SpindleNameTextBox.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.SpindleNameTextBox_KeyPress);
			// 
			// SpindleNameLabel
			// 
			this.SpindleNameLabel.AutoSize = true;
			this.SpindleNameLabel.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SpindleNameLabel.Location = new System.Drawing.Point(3, 0);
			this.SpindleNameLabel.Name = "SpindleNameLabel";
			this.SpindleNameLabel.Size = new System.Drawing.Size(119, 26);
			this.SpindleNameLabel.TabIndex = 62;
			this.SpindleNameLabel.Text = "Direction dataItemId:";
			this.SpindleNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label5
			// 
			this.label5.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label5.Location = new System.Drawing.Point(128, 26);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(72, 26);
			this.label5.TabIndex = 0;
			this.label5.Text = "Auto";
			this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// label6
			// 
			this.label6.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label6.Location = new System.Drawing.Point(206, 26);
			this.label6.Name = "label6";
			this.label6.Size = new System.Drawing.Size(72, 26);
			this.label6.TabIndex = 1;
			this.label6.Text = "Manual";
			this.label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// label7
			// 
			this.label7.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label7.Location = new System.Drawing.Point(284, 26);
			this.label7.Name = "label7";
			this.label7.Size = new System.Drawing.Size(72, 26);
			this.label7.TabIndex = 2;
			this.label7.Text = "MDI";
			this.label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// label8
			// 
			this.label8.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label8.Location = new System.Drawing.Point(362, 26);
			this.label8.Name = "label8";
			this.label8.Size = new System.Drawing.Size(72, 26);
			this.label8.TabIndex = 3;
			this.label8.Text = "Semi Auto";
			this.label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// label9
			// 
			this.label9.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label9.Location = new System.Drawing.Point(440, 26);
			this.label9.Name = "label9";
			this.label9.Size = new System.Drawing.Size(72, 26);
			this.label9.TabIndex = 4;
			this.label9.Text = "Edit";
			this.label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// label10
			// 
			this.label10.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label10.Location = new System.Drawing.Point(518, 26);
			this.label10.Name = "label10";
			this.label10.Size = new System.Drawing.Size(75, 26);
			this.label10.TabIndex = 5;
			this.label10.Text = "Single Block";
			this.label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// label11
			// 
			this.label11.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label11.Location = new System.Drawing.Point(3, 52);
			this.label11.Name = "label11";
			this.label11.Size = new System.Drawing.Size(119, 26);
			this.label11.TabIndex = 6;
			this.label11.Text = "Ready";
			this.label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label12
			// 
			this.label12.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label12.Location = new System.Drawing.Point(3, 78);
			this.label12.Name = "label12";
			this.label12.Size = new System.Drawing.Size(119, 26);
			this.label12.TabIndex = 7;
			this.label12.Text = "Active";
			this.label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label13
			// 
			this.label13.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label13.Location = new System.Drawing.Point(3, 104);
			this.label13.Name = "label13";
			this.label13.Size = new System.Drawing.Size(119, 26);
			this.label13.TabIndex = 8;
			this.label13.Text = "Interrupted";
			this.label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label14
			// 
			this.label14.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label14.Location = new System.Drawing.Point(3, 156);
			this.label14.Name = "label14";
			this.label14.Size = new System.Drawing.Size(119, 26);
			this.label14.TabIndex = 9;
			this.label14.Text = "Feed Hold";
			this.label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label15
			// 
			this.label15.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label15.Location = new System.Drawing.Point(3, 182);
			this.label15.Name = "label15";
			this.label15.Size = new System.Drawing.Size(119, 26);
			this.label15.TabIndex = 10;
			this.label15.Text = "Program Stopped";
			this.label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// AutoReadyTextBox
			// 
			this.AutoReadyTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.AutoReadyTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AutoReadyTextBox.Location = new System.Drawing.Point(128, 55);
			this.AutoReadyTextBox.Multiline = false;
			this.AutoReadyTextBox.Name = "AutoReadyTextBox";
			this.AutoReadyTextBox.Size = new System.Drawing.Size(72, 20);
			this.AutoReadyTextBox.TabIndex = 13;
			this.AutoReadyTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// ManualReadyTextBox
			// 
			this.ManualReadyTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.ManualReadyTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ManualReadyTextBox.Location = new System.Drawing.Point(206, 55);
			this.ManualReadyTextBox.Multiline = false;
			this.ManualReadyTextBox.Name = "ManualReadyTextBox";
			this.ManualReadyTextBox.Size = new System.Drawing.Size(72, 20);
			this.ManualReadyTextBox.TabIndex = 14;
			this.ManualReadyTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// MDIReadyTextBox
			// 
			this.MDIReadyTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.MDIReadyTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.MDIReadyTextBox.Location = new System.Drawing.Point(284, 55);
			this.MDIReadyTextBox.Multiline = false;
			this.MDIReadyTextBox.Name = "MDIReadyTextBox";
			this.MDIReadyTextBox.Size = new System.Drawing.Size(72, 20);
			this.MDIReadyTextBox.TabIndex = 15;
			this.MDIReadyTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// SemiAutoReadyTextBox
			// 
			this.SemiAutoReadyTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SemiAutoReadyTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SemiAutoReadyTextBox.Location = new System.Drawing.Point(362, 55);
			this.SemiAutoReadyTextBox.Multiline = false;
			this.SemiAutoReadyTextBox.Name = "SemiAutoReadyTextBox";
			this.SemiAutoReadyTextBox.Size = new System.Drawing.Size(72, 20);
			this.SemiAutoReadyTextBox.TabIndex = 16;
			this.SemiAutoReadyTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// EditReadyTextBox
			// 
			this.EditReadyTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.EditReadyTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EditReadyTextBox.Location = new System.Drawing.Point(440, 55);
			this.EditReadyTextBox.Multiline = false;
			this.EditReadyTextBox.Name = "EditReadyTextBox";
			this.EditReadyTextBox.Size = new System.Drawing.Size(72, 20);
			this.EditReadyTextBox.TabIndex = 17;
			this.EditReadyTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// SingleBlockReadyTextBox
			// 
			this.SingleBlockReadyTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SingleBlockReadyTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SingleBlockReadyTextBox.Location = new System.Drawing.Point(518, 55);
			this.SingleBlockReadyTextBox.Multiline = false;
			this.SingleBlockReadyTextBox.Name = "SingleBlockReadyTextBox";
			this.SingleBlockReadyTextBox.Size = new System.Drawing.Size(75, 20);
			this.SingleBlockReadyTextBox.TabIndex = 18;
			this.SingleBlockReadyTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// AutoActiveTextBox
			// 
			this.AutoActiveTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.AutoActiveTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AutoActiveTextBox.Location = new System.Drawing.Point(128, 81);
			this.AutoActiveTextBox.Multiline = false;
			this.AutoActiveTextBox.Name = "AutoActiveTextBox";
			this.AutoActiveTextBox.Size = new System.Drawing.Size(72, 20);
			this.AutoActiveTextBox.TabIndex = 19;
			this.AutoActiveTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// ManualActiveTextBox
			// 
			this.ManualActiveTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.ManualActiveTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ManualActiveTextBox.Location = new System.Drawing.Point(206, 81);
			this.ManualActiveTextBox.Multiline = false;
			this.ManualActiveTextBox.Name = "ManualActiveTextBox";
			this.ManualActiveTextBox.Size = new System.Drawing.Size(72, 20);
			this.ManualActiveTextBox.TabIndex = 20;
			this.ManualActiveTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// MDIActiveTextBox
			// 
			this.MDIActiveTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.MDIActiveTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.MDIActiveTextBox.Location = new System.Drawing.Point(284, 81);
			this.MDIActiveTextBox.Multiline = false;
			this.MDIActiveTextBox.Name = "MDIActiveTextBox";
			this.MDIActiveTextBox.Size = new System.Drawing.Size(72, 20);
			this.MDIActiveTextBox.TabIndex = 21;
			this.MDIActiveTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// SemiAutoActiveTextBox
			// 
			this.SemiAutoActiveTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SemiAutoActiveTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SemiAutoActiveTextBox.Location = new System.Drawing.Point(362, 81);
			this.SemiAutoActiveTextBox.Multiline = false;
			this.SemiAutoActiveTextBox.Name = "SemiAutoActiveTextBox";
			this.SemiAutoActiveTextBox.Size = new System.Drawing.Size(72, 20);
			this.SemiAutoActiveTextBox.TabIndex = 22;
			this.SemiAutoActiveTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// EditActiveTextBox
			// 
			this.EditActiveTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.EditActiveTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EditActiveTextBox.Location = new System.Drawing.Point(440, 81);
			this.EditActiveTextBox.Multiline = false;
			this.EditActiveTextBox.Name = "EditActiveTextBox";
			this.EditActiveTextBox.Size = new System.Drawing.Size(72, 20);
			this.EditActiveTextBox.TabIndex = 23;
			this.EditActiveTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// SingleBlockActiveTextBox
			// 
			this.SingleBlockActiveTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SingleBlockActiveTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SingleBlockActiveTextBox.Location = new System.Drawing.Point(518, 81);
			this.SingleBlockActiveTextBox.Multiline = false;
			this.SingleBlockActiveTextBox.Name = "SingleBlockActiveTextBox";
			this.SingleBlockActiveTextBox.Size = new System.Drawing.Size(75, 20);
			this.SingleBlockActiveTextBox.TabIndex = 24;
			this.SingleBlockActiveTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// AutoInterruptedTextBox
			// 
			this.AutoInterruptedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.AutoInterruptedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AutoInterruptedTextBox.Location = new System.Drawing.Point(128, 107);
			this.AutoInterruptedTextBox.Multiline = false;
			this.AutoInterruptedTextBox.Name = "AutoInterruptedTextBox";
			this.AutoInterruptedTextBox.Size = new System.Drawing.Size(72, 20);
			this.AutoInterruptedTextBox.TabIndex = 25;
			this.AutoInterruptedTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// ManualInterruptedTextBox
			// 
			this.ManualInterruptedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.ManualInterruptedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ManualInterruptedTextBox.Location = new System.Drawing.Point(206, 107);
			this.ManualInterruptedTextBox.Multiline = false;
			this.ManualInterruptedTextBox.Name = "ManualInterruptedTextBox";
			this.ManualInterruptedTextBox.Size = new System.Drawing.Size(72, 20);
			this.ManualInterruptedTextBox.TabIndex = 26;
			this.ManualInterruptedTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// MDIInterruptedTextBox
			// 
			this.MDIInterruptedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.MDIInterruptedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.MDIInterruptedTextBox.Location = new System.Drawing.Point(284, 107);
			this.MDIInterruptedTextBox.Multiline = false;
			this.MDIInterruptedTextBox.Name = "MDIInterruptedTextBox";
			this.MDIInterruptedTextBox.Size = new System.Drawing.Size(72, 20);
			this.MDIInterruptedTextBox.TabIndex = 27;
			this.MDIInterruptedTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// SemiAutoInterruptedTextBox
			// 
			this.SemiAutoInterruptedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SemiAutoInterruptedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SemiAutoInterruptedTextBox.Location = new System.Drawing.Point(362, 107);
			this.SemiAutoInterruptedTextBox.Multiline = false;
			this.SemiAutoInterruptedTextBox.Name = "SemiAutoInterruptedTextBox";
			this.SemiAutoInterruptedTextBox.Size = new System.Drawing.Size(72, 20);
			this.SemiAutoInterruptedTextBox.TabIndex = 28;
			this.SemiAutoInterruptedTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// EditInterruptedTextBox
			// 
			this.EditInterruptedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.EditInterruptedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EditInterruptedTextBox.Location = new System.Drawing.Point(440, 107);
			this.EditInterruptedTextBox.Multiline = false;
			this.EditInterruptedTextBox.Name = "EditInterruptedTextBox";
			this.EditInterruptedTextBox.Size = new System.Drawing.Size(72, 20);
			this.EditInterruptedTextBox.TabIndex = 29;
			this.EditInterruptedTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// SingleBlockInterruptedTextBox
			// 
			this.SingleBlockInterruptedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SingleBlockInterruptedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SingleBlockInterruptedTextBox.Location = new System.Drawing.Point(518, 107);
			this.SingleBlockInterruptedTextBox.Multiline = false;
			this.SingleBlockInterruptedTextBox.Name = "SingleBlockInterruptedTextBox";
			this.SingleBlockInterruptedTextBox.Size = new System.Drawing.Size(75, 20);
			this.SingleBlockInterruptedTextBox.TabIndex = 30;
			this.SingleBlockInterruptedTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// AutoFeedHoldTextBox
			// 
			this.AutoFeedHoldTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.AutoFeedHoldTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AutoFeedHoldTextBox.Location = new System.Drawing.Point(128, 159);
			this.AutoFeedHoldTextBox.Multiline = false;
			this.AutoFeedHoldTextBox.Name = "AutoFeedHoldTextBox";
			this.AutoFeedHoldTextBox.Size = new System.Drawing.Size(72, 20);
			this.AutoFeedHoldTextBox.TabIndex = 31;
			this.AutoFeedHoldTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// ManualFeedHoldTextBox
			// 
			this.ManualFeedHoldTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.ManualFeedHoldTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ManualFeedHoldTextBox.Location = new System.Drawing.Point(206, 159);
			this.ManualFeedHoldTextBox.Multiline = false;
			this.ManualFeedHoldTextBox.Name = "ManualFeedHoldTextBox";
			this.ManualFeedHoldTextBox.Size = new System.Drawing.Size(72, 20);
			this.ManualFeedHoldTextBox.TabIndex = 32;
			this.ManualFeedHoldTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// MDIFeedHoldTextBox
			// 
			this.MDIFeedHoldTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.MDIFeedHoldTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.MDIFeedHoldTextBox.Location = new System.Drawing.Point(284, 159);
			this.MDIFeedHoldTextBox.Multiline = false;
			this.MDIFeedHoldTextBox.Name = "MDIFeedHoldTextBox";
			this.MDIFeedHoldTextBox.Size = new System.Drawing.Size(72, 20);
			this.MDIFeedHoldTextBox.TabIndex = 33;
			this.MDIFeedHoldTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// SemiAutoFeedHoldTextBox
			// 
			this.SemiAutoFeedHoldTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SemiAutoFeedHoldTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SemiAutoFeedHoldTextBox.Location = new System.Drawing.Point(362, 159);
			this.SemiAutoFeedHoldTextBox.Multiline = false;
			this.SemiAutoFeedHoldTextBox.Name = "SemiAutoFeedHoldTextBox";
			this.SemiAutoFeedHoldTextBox.Size = new System.Drawing.Size(72, 20);
			this.SemiAutoFeedHoldTextBox.TabIndex = 34;
			this.SemiAutoFeedHoldTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// EditFeedHoldTextBox
			// 
			this.EditFeedHoldTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.EditFeedHoldTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EditFeedHoldTextBox.Location = new System.Drawing.Point(440, 159);
			this.EditFeedHoldTextBox.Multiline = false;
			this.EditFeedHoldTextBox.Name = "EditFeedHoldTextBox";
			this.EditFeedHoldTextBox.Size = new System.Drawing.Size(72, 20);
			this.EditFeedHoldTextBox.TabIndex = 35;
			this.EditFeedHoldTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// SingleBlockFeedHoldTextBox
			// 
			this.SingleBlockFeedHoldTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SingleBlockFeedHoldTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SingleBlockFeedHoldTextBox.Location = new System.Drawing.Point(518, 159);
			this.SingleBlockFeedHoldTextBox.Multiline = false;
			this.SingleBlockFeedHoldTextBox.Name = "SingleBlockFeedHoldTextBox";
			this.SingleBlockFeedHoldTextBox.Size = new System.Drawing.Size(75, 20);
			this.SingleBlockFeedHoldTextBox.TabIndex = 36;
			this.SingleBlockFeedHoldTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// AutoPrgStoppedTextBox
			// 
			this.AutoPrgStoppedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.AutoPrgStoppedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AutoPrgStoppedTextBox.Location = new System.Drawing.Point(128, 185);
			this.AutoPrgStoppedTextBox.Multiline = false;
			this.AutoPrgStoppedTextBox.Name = "AutoPrgStoppedTextBox";
			this.AutoPrgStoppedTextBox.Size = new System.Drawing.Size(72, 20);
			this.AutoPrgStoppedTextBox.TabIndex = 37;
			this.AutoPrgStoppedTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// ManualPrgStoppedTextBox
			// 
			this.ManualPrgStoppedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.ManualPrgStoppedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ManualPrgStoppedTextBox.Location = new System.Drawing.Point(206, 185);
			this.ManualPrgStoppedTextBox.Multiline = false;
			this.ManualPrgStoppedTextBox.Name = "ManualPrgStoppedTextBox";
			this.ManualPrgStoppedTextBox.Size = new System.Drawing.Size(72, 20);
			this.ManualPrgStoppedTextBox.TabIndex = 38;
			this.ManualPrgStoppedTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// MDIPrgStoppedTextBox
			// 
			this.MDIPrgStoppedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.MDIPrgStoppedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.MDIPrgStoppedTextBox.Location = new System.Drawing.Point(284, 185);
			this.MDIPrgStoppedTextBox.Multiline = false;
			this.MDIPrgStoppedTextBox.Name = "MDIPrgStoppedTextBox";
			this.MDIPrgStoppedTextBox.Size = new System.Drawing.Size(72, 20);
			this.MDIPrgStoppedTextBox.TabIndex = 39;
			this.MDIPrgStoppedTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// SemiAutoPrgStoppedTextBox
			// 
			this.SemiAutoPrgStoppedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SemiAutoPrgStoppedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SemiAutoPrgStoppedTextBox.Location = new System.Drawing.Point(362, 185);
			this.SemiAutoPrgStoppedTextBox.Multiline = false;
			this.SemiAutoPrgStoppedTextBox.Name = "SemiAutoPrgStoppedTextBox";
			this.SemiAutoPrgStoppedTextBox.Size = new System.Drawing.Size(72, 20);
			this.SemiAutoPrgStoppedTextBox.TabIndex = 40;
			this.SemiAutoPrgStoppedTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// EditPrgStoppedTextBox
			// 
			this.EditPrgStoppedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.EditPrgStoppedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EditPrgStoppedTextBox.Location = new System.Drawing.Point(440, 185);
			this.EditPrgStoppedTextBox.Multiline = false;
			this.EditPrgStoppedTextBox.Name = "EditPrgStoppedTextBox";
			this.EditPrgStoppedTextBox.Size = new System.Drawing.Size(72, 20);
			this.EditPrgStoppedTextBox.TabIndex = 41;
			this.EditPrgStoppedTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// SingleBlockPrgStoppedTextBox
			// 
			this.SingleBlockPrgStoppedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SingleBlockPrgStoppedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SingleBlockPrgStoppedTextBox.Location = new System.Drawing.Point(518, 185);
			this.SingleBlockPrgStoppedTextBox.Multiline = false;
			this.SingleBlockPrgStoppedTextBox.Name = "SingleBlockPrgStoppedTextBox";
			this.SingleBlockPrgStoppedTextBox.Size = new System.Drawing.Size(75, 20);
			this.SingleBlockPrgStoppedTextBox.TabIndex = 42;
			this.SingleBlockPrgStoppedTextBox.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
			// 
			// AutoPrgCompletedTextBox
			// 
			this.AutoPrgCompletedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.AutoPrgCompletedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AutoPrgCompletedTextBox.Location = new System.Drawing.Point(128, 211);
			this.AutoPrgCompletedTextBox.Multiline = false;
			this.AutoPrgCompletedTextBox.Name = "AutoPrgCompletedTextBox";
			this.AutoPrgCompletedTextBox.Size = new System.Drawing.Size(72, 20);
			this.AutoPrgCompletedTextBox.TabIndex = 67;
			// 
			// AutoPrgOptionalStopTextBox
			// 
			this.AutoPrgOptionalStopTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.AutoPrgOptionalStopTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AutoPrgOptionalStopTextBox.Location = new System.Drawing.Point(128, 237);
			this.AutoPrgOptionalStopTextBox.Multiline = false;
			this.AutoPrgOptionalStopTextBox.Name = "AutoPrgOptionalStopTextBox";
			this.AutoPrgOptionalStopTextBox.Size = new System.Drawing.Size(72, 20);
			this.AutoPrgOptionalStopTextBox.TabIndex = 68;
			// 
			// AutoStoppedTextBox
			// 
			this.AutoStoppedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.AutoStoppedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.AutoStoppedTextBox.Location = new System.Drawing.Point(128, 133);
			this.AutoStoppedTextBox.Multiline = false;
			this.AutoStoppedTextBox.Name = "AutoStoppedTextBox";
			this.AutoStoppedTextBox.Size = new System.Drawing.Size(72, 20);
			this.AutoStoppedTextBox.TabIndex = 69;
			// 
			// ManualStoppedTextBox
			// 
			this.ManualStoppedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.ManualStoppedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ManualStoppedTextBox.Location = new System.Drawing.Point(206, 133);
			this.ManualStoppedTextBox.Multiline = false;
			this.ManualStoppedTextBox.Name = "ManualStoppedTextBox";
			this.ManualStoppedTextBox.Size = new System.Drawing.Size(72, 20);
			this.ManualStoppedTextBox.TabIndex = 70;
			// 
			// MDIStoppedTextBox
			// 
			this.MDIStoppedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.MDIStoppedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.MDIStoppedTextBox.Location = new System.Drawing.Point(284, 133);
			this.MDIStoppedTextBox.Multiline = false;
			this.MDIStoppedTextBox.Name = "MDIStoppedTextBox";
			this.MDIStoppedTextBox.Size = new System.Drawing.Size(72, 20);
			this.MDIStoppedTextBox.TabIndex = 71;
			// 
			// SemiAutoStoppedTextBox
			// 
			this.SemiAutoStoppedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SemiAutoStoppedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SemiAutoStoppedTextBox.Location = new System.Drawing.Point(362, 133);
			this.SemiAutoStoppedTextBox.Multiline = false;
			this.SemiAutoStoppedTextBox.Name = "SemiAutoStoppedTextBox";
			this.SemiAutoStoppedTextBox.Size = new System.Drawing.Size(72, 20);
			this.SemiAutoStoppedTextBox.TabIndex = 72;
			// 
			// EditStoppedTextBox
			// 
			this.EditStoppedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.EditStoppedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EditStoppedTextBox.Location = new System.Drawing.Point(440, 133);
			this.EditStoppedTextBox.Multiline = false;
			this.EditStoppedTextBox.Name = "EditStoppedTextBox";
			this.EditStoppedTextBox.Size = new System.Drawing.Size(72, 20);
			this.EditStoppedTextBox.TabIndex = 73;
			// 
			// SingleBlockStoppedTextBox
			// 
			this.SingleBlockStoppedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SingleBlockStoppedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SingleBlockStoppedTextBox.Location = new System.Drawing.Point(518, 133);
			this.SingleBlockStoppedTextBox.Multiline = false;
			this.SingleBlockStoppedTextBox.Name = "SingleBlockStoppedTextBox";
			this.SingleBlockStoppedTextBox.Size = new System.Drawing.Size(75, 20);
			this.SingleBlockStoppedTextBox.TabIndex = 74;
			// 
			// ManualPrgCompletedTextBox
			// 
			this.ManualPrgCompletedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.ManualPrgCompletedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ManualPrgCompletedTextBox.Location = new System.Drawing.Point(206, 211);
			this.ManualPrgCompletedTextBox.Multiline = false;
			this.ManualPrgCompletedTextBox.Name = "ManualPrgCompletedTextBox";
			this.ManualPrgCompletedTextBox.Size = new System.Drawing.Size(72, 20);
			this.ManualPrgCompletedTextBox.TabIndex = 75;
			// 
			// ManualPrgOptionalStopTextBox
			// 
			this.ManualPrgOptionalStopTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.ManualPrgOptionalStopTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ManualPrgOptionalStopTextBox.Location = new System.Drawing.Point(206, 237);
			this.ManualPrgOptionalStopTextBox.Multiline = false;
			this.ManualPrgOptionalStopTextBox.Name = "ManualPrgOptionalStopTextBox";
			this.ManualPrgOptionalStopTextBox.Size = new System.Drawing.Size(72, 20);
			this.ManualPrgOptionalStopTextBox.TabIndex = 76;
			// 
			// MDIPrgCompletedTextBox
			// 
			this.MDIPrgCompletedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.MDIPrgCompletedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.MDIPrgCompletedTextBox.Location = new System.Drawing.Point(284, 211);
			this.MDIPrgCompletedTextBox.Multiline = false;
			this.MDIPrgCompletedTextBox.Name = "MDIPrgCompletedTextBox";
			this.MDIPrgCompletedTextBox.Size = new System.Drawing.Size(72, 20);
			this.MDIPrgCompletedTextBox.TabIndex = 77;
			// 
			// MDIPrgOptionalStopTextBox
			// 
			this.MDIPrgOptionalStopTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.MDIPrgOptionalStopTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.MDIPrgOptionalStopTextBox.Location = new System.Drawing.Point(284, 237);
			this.MDIPrgOptionalStopTextBox.Multiline = false;
			this.MDIPrgOptionalStopTextBox.Name = "MDIPrgOptionalStopTextBox";
			this.MDIPrgOptionalStopTextBox.Size = new System.Drawing.Size(72, 20);
			this.MDIPrgOptionalStopTextBox.TabIndex = 78;
			// 
			// SemiAutoPrgCompletedTextBox
			// 
			this.SemiAutoPrgCompletedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SemiAutoPrgCompletedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SemiAutoPrgCompletedTextBox.Location = new System.Drawing.Point(362, 211);
			this.SemiAutoPrgCompletedTextBox.Multiline = false;
			this.SemiAutoPrgCompletedTextBox.Name = "SemiAutoPrgCompletedTextBox";
			this.SemiAutoPrgCompletedTextBox.Size = new System.Drawing.Size(72, 20);
			this.SemiAutoPrgCompletedTextBox.TabIndex = 79;
			// 
			// SemiAutoPrgOptionalStopTextBox
			// 
			this.SemiAutoPrgOptionalStopTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SemiAutoPrgOptionalStopTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SemiAutoPrgOptionalStopTextBox.Location = new System.Drawing.Point(362, 237);
			this.SemiAutoPrgOptionalStopTextBox.Multiline = false;
			this.SemiAutoPrgOptionalStopTextBox.Name = "SemiAutoPrgOptionalStopTextBox";
			this.SemiAutoPrgOptionalStopTextBox.Size = new System.Drawing.Size(72, 20);
			this.SemiAutoPrgOptionalStopTextBox.TabIndex = 80;
			// 
			// EditPrgCompletedTextBox
			// 
			this.EditPrgCompletedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.EditPrgCompletedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EditPrgCompletedTextBox.Location = new System.Drawing.Point(440, 211);
			this.EditPrgCompletedTextBox.Multiline = false;
			this.EditPrgCompletedTextBox.Name = "EditPrgCompletedTextBox";
			this.EditPrgCompletedTextBox.Size = new System.Drawing.Size(72, 20);
			this.EditPrgCompletedTextBox.TabIndex = 81;
			// 
			// EditPrgOptionalStopTextBox
			// 
			this.EditPrgOptionalStopTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.EditPrgOptionalStopTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.EditPrgOptionalStopTextBox.Location = new System.Drawing.Point(440, 237);
			this.EditPrgOptionalStopTextBox.Multiline = false;
			this.EditPrgOptionalStopTextBox.Name = "EditPrgOptionalStopTextBox";
			this.EditPrgOptionalStopTextBox.Size = new System.Drawing.Size(72, 20);
			this.EditPrgOptionalStopTextBox.TabIndex = 82;
			// 
			// SingleBlockPrgCompletedTextBox
			// 
			this.SingleBlockPrgCompletedTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SingleBlockPrgCompletedTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SingleBlockPrgCompletedTextBox.Location = new System.Drawing.Point(518, 211);
			this.SingleBlockPrgCompletedTextBox.Multiline = false;
			this.SingleBlockPrgCompletedTextBox.Name = "SingleBlockPrgCompletedTextBox";
			this.SingleBlockPrgCompletedTextBox.Size = new System.Drawing.Size(75, 20);
			this.SingleBlockPrgCompletedTextBox.TabIndex = 83;
			// 
			// SingleBlockPrgOptionalStopTextBox
			// 
			this.SingleBlockPrgOptionalStopTextBox.AutoHighlightColor = System.Drawing.Color.Blue;
			this.SingleBlockPrgOptionalStopTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SingleBlockPrgOptionalStopTextBox.Location = new System.Drawing.Point(518, 237);
			this.SingleBlockPrgOptionalStopTextBox.Multiline = false;
			this.SingleBlockPrgOptionalStopTextBox.Name = "SingleBlockPrgOptionalStopTextBox";
			this.SingleBlockPrgOptionalStopTextBox.Size = new System.Drawing.Size(75, 20);
			this.SingleBlockPrgOptionalStopTextBox.TabIndex = 84;
			// 
			// label1
			// 
			this.label1.AutoSize = true;
			this.label1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label1.Location = new System.Drawing.Point(3, 208);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(119, 26);
			this.label1.TabIndex = 85;
			this.label1.Text = "Program Completed";
			this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label2
			// 
			this.label2.AutoSize = true;
			this.label2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label2.Location = new System.Drawing.Point(3, 234);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(119, 26);
			this.label2.TabIndex = 86;
			this.label2.Text = "Program Optional Stop";
			this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label3
			// 
			this.label3.AutoSize = true;
			this.label3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.label3.Location = new System.Drawing.Point(3, 130);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(119, 26);
			this.label3.TabIndex = 87;
			this.label3.Text = "Stopped";
			this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// MTConnect1_3SpindleGridControl
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.tableLayoutPanel1);
			this.Name = "MTConnect1_3SpindleGridControl";
			this.Size = new System.Drawing.Size(596, 354);
			this.tableLayoutPanel1.ResumeLayout(false);
			this.tableLayoutPanel1.PerformLayout();
			this.ResumeLayout(false);
		}

		#endregion

		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
		private System.Windows.Forms.TextBox SpindleNameTextBox;
		private System.Windows.Forms.Label SpindleNameLabel;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.Label label7;
		private System.Windows.Forms.Label label8;
		private System.Windows.Forms.Label label9;
		private System.Windows.Forms.Label label10;
		private System.Windows.Forms.Label label11;
		private System.Windows.Forms.Label label12;
		private System.Windows.Forms.Label label13;
		private System.Windows.Forms.Label label14;
		private System.Windows.Forms.Label label15;
		private Predator.GUI.HighlightTextBox AutoReadyTextBox;
		private Predator.GUI.HighlightTextBox ManualReadyTextBox;
		private Predator.GUI.HighlightTextBox MDIReadyTextBox;
		private Predator.GUI.HighlightTextBox SemiAutoReadyTextBox;
		private Predator.GUI.HighlightTextBox EditReadyTextBox;
		private Predator.GUI.HighlightTextBox SingleBlockReadyTextBox;
		private Predator.GUI.HighlightTextBox AutoActiveTextBox;
		private Predator.GUI.HighlightTextBox ManualActiveTextBox;
		private Predator.GUI.HighlightTextBox MDIActiveTextBox;
		private Predator.GUI.HighlightTextBox SemiAutoActiveTextBox;
		private Predator.GUI.HighlightTextBox EditActiveTextBox;
		private Predator.GUI.HighlightTextBox SingleBlockActiveTextBox;
		private Predator.GUI.HighlightTextBox AutoInterruptedTextBox;
		private Predator.GUI.HighlightTextBox ManualInterruptedTextBox;
		private Predator.GUI.HighlightTextBox MDIInterruptedTextBox;
		private Predator.GUI.HighlightTextBox SemiAutoInterruptedTextBox;
		private Predator.GUI.HighlightTextBox EditInterruptedTextBox;
		private Predator.GUI.HighlightTextBox SingleBlockInterruptedTextBox;
		private Predator.GUI.HighlightTextBox AutoFeedHoldTextBox;
		private Predator.GUI.HighlightTextBox ManualFeedHoldTextBox;
		private Predator.GUI.HighlightTextBox MDIFeedHoldTextBox;
		private Predator.GUI.HighlightTextBox SemiAutoFeedHoldTextBox;
		private Predator.GUI.HighlightTextBox EditFeedHoldTextBox;
		private Predator.GUI.HighlightTextBox SingleBlockFeedHoldTextBox;
		private Predator.GUI.HighlightTextBox AutoPrgStoppedTextBox;
		private Predator.GUI.HighlightTextBox ManualPrgStoppedTextBox;
		private Predator.GUI.HighlightTextBox MDIPrgStoppedTextBox;
		private Predator.GUI.HighlightTextBox SemiAutoPrgStoppedTextBox;
		private Predator.GUI.HighlightTextBox EditPrgStoppedTextBox;
		private Predator.GUI.HighlightTextBox SingleBlockPrgStoppedTextBox;
		private Predator.GUI.HighlightTextBox AutoPrgCompletedTextBox;
		private Predator.GUI.HighlightTextBox AutoPrgOptionalStopTextBox;
		private Predator.GUI.HighlightTextBox AutoStoppedTextBox;
		private Predator.GUI.HighlightTextBox ManualStoppedTextBox;
		private Predator.GUI.HighlightTextBox MDIStoppedTextBox;
		private Predator.GUI.HighlightTextBox SemiAutoStoppedTextBox;
		private Predator.GUI.HighlightTextBox EditStoppedTextBox;
		private Predator.GUI.HighlightTextBox SingleBlockStoppedTextBox;
		private Predator.GUI.HighlightTextBox ManualPrgCompletedTextBox;
		private Predator.GUI.HighlightTextBox ManualPrgOptionalStopTextBox;
		private Predator.GUI.HighlightTextBox MDIPrgCompletedTextBox;
		private Predator.GUI.HighlightTextBox MDIPrgOptionalStopTextBox;
		private Predator.GUI.HighlightTextBox SemiAutoPrgCompletedTextBox;
		private Predator.GUI.HighlightTextBox SemiAutoPrgOptionalStopTextBox;
		private Predator.GUI.HighlightTextBox EditPrgCompletedTextBox;
		private Predator.GUI.HighlightTextBox EditPrgOptionalStopTextBox;
		private Predator.GUI.HighlightTextBox SingleBlockPrgCompletedTextBox;
		private Predator.GUI.HighlightTextBox SingleBlockPrgOptionalStopTextBox;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label label3;
	}
}
