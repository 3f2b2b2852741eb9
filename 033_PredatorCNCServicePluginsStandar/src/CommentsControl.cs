/*
 * Provides a WinForms control for editing a CommentConfig: a program-number toggle and value, plus
 * ten comment rows, each with an enable check box and start and end text boxes. Bind clears any
 * earlier bindings and then ties every widget to the config through data bindings, so the same
 * control can be rebound to another config. Edits reach listeners through OnSettingsChanged, which
 * raises SettingsChanged only once Bind has finished, because the guarding flag starts false and
 * Bind holds it off while it loads values. InitializeComponent builds the table layout and hooks
 * every widget to the three shared handlers.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.Configuration;
using Predator.Generics.Extensions;
using Predator.GUI;
using Predator.Policies;
using Predator.Strings;

namespace Predator.CNCService.Plugins.Standard_GUI
{
  public class CommentsControl : UserControl
  {
    /// <summary>
    /// Stays false until the first Bind completes, so no SettingsChanged fires before a config is
    /// bound or while Bind is assigning values.
    /// </summary>
    private bool m_SettingsChangeEventEnabledFlag;
    private bool m_ShowProgramNumber;
    /// <summary>
    /// Ten rows in screen order, each holding [enable check box, start box, end box]; Bind relies
    /// on those positions, casts index 0 to CheckBox, and maps row i to config.Entries[i].
    /// </summary>
    private List<List<Control>> m_GridControls;

    private IContainer components;
    private TableLayoutPanel CommentsTableLayoutPanel;
    private Label StartLabel;
    private HighlightTextBox CommentStartTextBox3;
    private Label EndLabel;
    private HighlightTextBox CommentEndTextBox1;
    private HighlightTextBox CommentStartTextBox5;
    private HighlightTextBox CommentEndTextBox3;
    private HighlightTextBox CommentStartTextBox1;
    private CheckBox CommentEnableCheckBox2;
    private CheckBox CommentEnableCheckBox4;
    private CheckBox CommentEnableCheckBox6;
    private HighlightTextBox CommentEndTextBox4;
    private HighlightTextBox CommentStartTextBox6;
    private CheckBox CommentEnableCheckBox1;
    private CheckBox CommentEnableCheckBox7;
    private CheckBox CommentEnableCheckBox8;
    private HighlightTextBox CommentStartTextBox7;
    private HighlightTextBox CommentStartTextBox8;
    private HighlightTextBox CommentEndTextBox5;
    private HighlightTextBox CommentEndTextBox6;
    private HighlightTextBox CommentStartTextBox2;
    private CheckBox CommentEnableCheckBox3;
    private CheckBox CommentEnableCheckBox5;
    private HighlightTextBox CommentStartTextBox4;
    private HighlightTextBox CommentEndTextBox2;
    private CheckBox CommentEnableCheckBox10;
    private HighlightTextBox CommentStartTextBox10;
    private HighlightTextBox CommentEndTextBox8;
    private HighlightTextBox CommentEndTextBox7;
    private HighlightTextBox CommentStartTextBox9;
    private CheckBox CommentEnableCheckBox9;
    private CheckBox ProgramNumberEnableCheckBox;
    private HighlightTextBox CommentEndTextBox9;
    private HighlightTextBox CommentEndTextBox10;
    private PredatorNumericUpDown ProgramNumberNumericUpDown;

    [Category("Predator Elements")]
    [DefaultValue(true)]
    public bool ShowProgramNumber
    {
      get
      {
        return m_ShowProgramNumber;
      }
      set
      {
        m_ShowProgramNumber = value;
      }
    }

    private event EventHandler m_SettingsChanged;

    public event EventHandler SettingsChanged
    {
      add
      {
        m_SettingsChanged += value;
      }
      remove
      {
        m_SettingsChanged -= value;
      }
    }

    /// <summary>
    /// Raises the event only when enabled and at least one handler is subscribed.
    /// </summary>
    public void OnSettingsChanged()
    {
      if (m_SettingsChangeEventEnabledFlag && (m_SettingsChanged != null))
      {
        m_SettingsChanged(this, new EventArgs());
      }
    }

    public CommentsControl()
    {
      InitializeComponent();

      // Must run after InitializeComponent, because the control fields are null until it creates
      // them.
      m_GridControls = new List<List<Control>>() { 
        new List<Control>() {CommentEnableCheckBox1, CommentStartTextBox1, CommentEndTextBox1}, new List<Control>() {CommentEnableCheckBox2, CommentStartTextBox2, CommentEndTextBox2}, 
        new List<Control>() {CommentEnableCheckBox3, CommentStartTextBox3, CommentEndTextBox3}, new List<Control>() {CommentEnableCheckBox4, CommentStartTextBox4, CommentEndTextBox4}, 
        new List<Control>() {CommentEnableCheckBox5, CommentStartTextBox5, CommentEndTextBox5}, new List<Control>() {CommentEnableCheckBox6, CommentStartTextBox6, CommentEndTextBox6}, 
        new List<Control>() {CommentEnableCheckBox7, CommentStartTextBox7, CommentEndTextBox7}, new List<Control>() {CommentEnableCheckBox8, CommentStartTextBox8, CommentEndTextBox8}, 
        new List<Control>() {CommentEnableCheckBox9, CommentStartTextBox9, CommentEndTextBox9}, new List<Control>() {CommentEnableCheckBox10, CommentStartTextBox10, CommentEndTextBox10}
      };
    }

    /// <summary>
    /// Adding a second binding for the same property of a control throws in WinForms, so removing
    /// every binding lets Bind be called again.
    /// </summary>
    private void ClearBindings()
    {
      ProgramNumberEnableCheckBox.DataBindings.Clear();
      ProgramNumberNumericUpDown.DataBindings.Clear();

      foreach (var grid in m_GridControls)
      {
        foreach (Control ctrl in grid)
        {
          ctrl.DataBindings.Clear();
        }
      }
    }

    /// <summary>
    /// Requires config.Entries to hold at least ten entries, one per grid row, because the loop
    /// indexes Entries by row number.
    /// </summary>
    public void Bind(ref CommentConfig config)
    {
      // Assigning Checked and Value below would fire CheckedChanged and ValueChanged, so events
      // are held off until the whole config is loaded.
      m_SettingsChangeEventEnabledFlag = false;

      CommentsTableLayoutPanel.SuspendLayout();

      ClearBindings();

      ProgramNumberEnableCheckBox.Checked = config.EnabledCommentProgramNumber;
      ProgramNumberEnableCheckBox.DataBindings.Add("Checked", config, "EnabledCommentProgramNumber", false, DataSourceUpdateMode.OnPropertyChanged);

      ProgramNumberNumericUpDown.Enabled = config.EnabledCommentProgramNumber;
      // The designer sets Maximum to 9999, so a CommentProgramNumber above that lies outside the
      // control's range.
      ProgramNumberNumericUpDown.Value = config.CommentProgramNumber;
      // One-way binding: Enabled follows EnabledCommentProgramNumber but is never written back to
      // the config.
      ProgramNumberNumericUpDown.DataBindings.Add("Enabled", config, "EnabledCommentProgramNumber", false, DataSourceUpdateMode.Never);
      ProgramNumberNumericUpDown.DataBindings.Add("Value", config, "CommentProgramNumber", false, DataSourceUpdateMode.OnPropertyChanged);

      for (int i = 0; i < m_GridControls.Count; i++)
      {
        ((CheckBox)m_GridControls[i][0]).Checked = config.Entries[i].Enabled;
        // OnPropertyChanged writes the check state to the entry as soon as it changes, not when
        // focus leaves the box.
        m_GridControls[i][0].DataBindings.Add("Checked", config.Entries[i], "Enabled", false, DataSourceUpdateMode.OnPropertyChanged);

        m_GridControls[i][1].Enabled = config.Entries[i].Enabled;
        m_GridControls[i][1].Text = config.Entries[i].Start;
        // Each start and end box is enabled or disabled together with its row's Enabled flag.
        m_GridControls[i][1].DataBindings.Add("Enabled", config.Entries[i], "Enabled", false, DataSourceUpdateMode.Never);
        m_GridControls[i][1].DataBindings.Add("Text", config.Entries[i], "Start", false, DataSourceUpdateMode.OnPropertyChanged);

        m_GridControls[i][2].Enabled = config.Entries[i].Enabled;
        m_GridControls[i][2].Text = config.Entries[i].End;
        m_GridControls[i][2].DataBindings.Add("Enabled", config.Entries[i], "Enabled", false, DataSourceUpdateMode.Never);
        m_GridControls[i][2].DataBindings.Add("Text", config.Entries[i], "End", false, DataSourceUpdateMode.OnPropertyChanged);
      }

      // Passing true lays out the table at once with all bound values in place.
      CommentsTableLayoutPanel.ResumeLayout(true);

      m_SettingsChangeEventEnabledFlag = true;
    }

    /// <summary>
    /// Shared by every check box and by the numeric box's ValueChanged.
    /// </summary>
    private void AnyEnableCheckBox_CheckedChanged(object sender, EventArgs e)
    {
      OnSettingsChanged();
    }

    /// <summary>
    /// KeyPress fires before the typed character reaches the text, so listeners can be notified
    /// before the bound value updates.
    /// </summary>
    private void AnyTextBox_KeyPress(object sender, KeyPressEventArgs e)
    {
      OnSettingsChanged();
    }

    private void AnyTextBox_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
    {
      OnSettingsChanged();
    }

    protected override void Dispose(bool disposing)
    {
      if (disposing && (components != null))
      {
        components.Dispose();
      }
      base.Dispose(disposing);
    }

    /// <summary>
    /// Row 1 holds the program number, row 3 holds the Start and End headers, and comment row n
    /// sits in table row n + 3. The start and end boxes each span two columns and begin disabled
    /// until Bind enables them. The start boxes of rows 4 and 5 get one more highlight string than
    /// the rest.
    /// </summary>
    private void InitializeComponent()
    {
      CommentsTableLayoutPanel = new TableLayoutPanel();
      CommentEndTextBox7 = new HighlightTextBox();
      CommentStartTextBox9 = new HighlightTextBox();
      CommentEnableCheckBox9 = new CheckBox();
      CommentStartTextBox2 = new HighlightTextBox();
      CommentEnableCheckBox3 = new CheckBox();
      CommentEndTextBox4 = new HighlightTextBox();
      CommentStartTextBox6 = new HighlightTextBox();
      StartLabel = new Label();
      CommentStartTextBox3 = new HighlightTextBox();
      EndLabel = new Label();
      CommentEndTextBox1 = new HighlightTextBox();
      CommentStartTextBox5 = new HighlightTextBox();
      CommentEndTextBox3 = new HighlightTextBox();
      CommentStartTextBox1 = new HighlightTextBox();
      CommentEnableCheckBox2 = new CheckBox();
      CommentEnableCheckBox4 = new CheckBox();
      CommentEnableCheckBox6 = new CheckBox();
      CommentEnableCheckBox1 = new CheckBox();
      CommentEnableCheckBox7 = new CheckBox();
      CommentEnableCheckBox8 = new CheckBox();
      CommentStartTextBox7 = new HighlightTextBox();
      CommentStartTextBox8 = new HighlightTextBox();
      CommentEndTextBox5 = new HighlightTextBox();
      CommentEndTextBox6 = new HighlightTextBox();
      CommentEndTextBox9 = new HighlightTextBox();
      CommentEndTextBox10 = new HighlightTextBox();
      CommentEnableCheckBox5 = new CheckBox();
      CommentStartTextBox4 = new HighlightTextBox();
      CommentEndTextBox2 = new HighlightTextBox();
      CommentEnableCheckBox10 = new CheckBox();
      CommentStartTextBox10 = new HighlightTextBox();
      CommentEndTextBox8 = new HighlightTextBox();
      ProgramNumberEnableCheckBox = new CheckBox();
      ProgramNumberNumericUpDown = new PredatorNumericUpDown();
      CommentsTableLayoutPanel.SuspendLayout();
      ((ISupportInitialize)ProgramNumberNumericUpDown).BeginInit();
      this.SuspendLayout();
      // 
      // CommentsTableLayoutPanel
      // 
      CommentsTableLayoutPanel.BackColor = SystemColors.Control;
      CommentsTableLayoutPanel.ColumnCount = 5;
      CommentsTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 125F));
      CommentsTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 25F));
      CommentsTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 25F));
      CommentsTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 25F));
      CommentsTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 25F));
      CommentsTableLayoutPanel.Controls.Add(CommentEndTextBox7, 3, 10);
      CommentsTableLayoutPanel.Controls.Add(CommentStartTextBox9, 1, 12);
      CommentsTableLayoutPanel.Controls.Add(CommentEnableCheckBox9, 0, 12);
      CommentsTableLayoutPanel.Controls.Add(CommentStartTextBox2, 1, 5);
      CommentsTableLayoutPanel.Controls.Add(CommentEnableCheckBox3, 0, 6);
      CommentsTableLayoutPanel.Controls.Add(CommentEndTextBox4, 3, 7);
      CommentsTableLayoutPanel.Controls.Add(CommentStartTextBox6, 1, 9);
      CommentsTableLayoutPanel.Controls.Add(StartLabel, 1, 3);
      CommentsTableLayoutPanel.Controls.Add(CommentStartTextBox3, 1, 6);
      CommentsTableLayoutPanel.Controls.Add(EndLabel, 3, 3);
      CommentsTableLayoutPanel.Controls.Add(CommentEndTextBox1, 3, 4);
      CommentsTableLayoutPanel.Controls.Add(CommentStartTextBox5, 1, 8);
      CommentsTableLayoutPanel.Controls.Add(CommentEndTextBox3, 3, 6);
      CommentsTableLayoutPanel.Controls.Add(CommentStartTextBox1, 1, 4);
      CommentsTableLayoutPanel.Controls.Add(CommentEnableCheckBox2, 0, 5);
      CommentsTableLayoutPanel.Controls.Add(CommentEnableCheckBox4, 0, 7);
      CommentsTableLayoutPanel.Controls.Add(CommentEnableCheckBox6, 0, 9);
      CommentsTableLayoutPanel.Controls.Add(CommentEnableCheckBox1, 0, 4);
      CommentsTableLayoutPanel.Controls.Add(CommentEnableCheckBox7, 0, 10);
      CommentsTableLayoutPanel.Controls.Add(CommentEnableCheckBox8, 0, 11);
      CommentsTableLayoutPanel.Controls.Add(CommentStartTextBox7, 1, 10);
      CommentsTableLayoutPanel.Controls.Add(CommentStartTextBox8, 1, 11);
      CommentsTableLayoutPanel.Controls.Add(CommentEndTextBox5, 3, 8);
      CommentsTableLayoutPanel.Controls.Add(CommentEndTextBox6, 3, 9);
      CommentsTableLayoutPanel.Controls.Add(CommentEndTextBox9, 3, 12);
      CommentsTableLayoutPanel.Controls.Add(CommentEndTextBox10, 3, 13);
      CommentsTableLayoutPanel.Controls.Add(CommentEnableCheckBox5, 0, 8);
      CommentsTableLayoutPanel.Controls.Add(CommentStartTextBox4, 1, 7);
      CommentsTableLayoutPanel.Controls.Add(CommentEndTextBox2, 3, 5);
      CommentsTableLayoutPanel.Controls.Add(CommentEnableCheckBox10, 0, 13);
      CommentsTableLayoutPanel.Controls.Add(CommentStartTextBox10, 1, 13);
      CommentsTableLayoutPanel.Controls.Add(CommentEndTextBox8, 3, 11);
      CommentsTableLayoutPanel.Controls.Add(ProgramNumberEnableCheckBox, 0, 1);
      CommentsTableLayoutPanel.Controls.Add(ProgramNumberNumericUpDown, 1, 1);
      CommentsTableLayoutPanel.Dock = DockStyle.Fill;
      CommentsTableLayoutPanel.Location = new Point(0, 0);
      CommentsTableLayoutPanel.Margin = new Padding(0);
      CommentsTableLayoutPanel.Name = "CommentsTableLayoutPanel";
      CommentsTableLayoutPanel.RowCount = 15;
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 20F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle());
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 20F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle());
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle());
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle());
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle());
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle());
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle());
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle());
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle());
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle());
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle());
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle());
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 20F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 10F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 10F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 10F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 10F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 10F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 10F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 10F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 10F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 10F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 10F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 10F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 10F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 10F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 10F));
      CommentsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 10F));
      CommentsTableLayoutPanel.Size = new Size(496, 431);
      CommentsTableLayoutPanel.TabIndex = 0;
      // 
      // CommentEndTextBox7
      // 
      CommentEndTextBox7.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentEndTextBox7, 2);
      CommentEndTextBox7.Dock = DockStyle.Fill;
      CommentEndTextBox7.Enabled = false;
      CommentEndTextBox7.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentEndTextBox7.Location = new Point(312, 277);
      CommentEndTextBox7.Multiline = false;
      CommentEndTextBox7.Name = "CommentEndTextBox7";
      CommentEndTextBox7.Size = new Size(181, 24);
      CommentEndTextBox7.TabIndex = 22;
      CommentEndTextBox7.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentEndTextBox7.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentStartTextBox9
      // 
      CommentStartTextBox9.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentStartTextBox9, 2);
      CommentStartTextBox9.Dock = DockStyle.Fill;
      CommentStartTextBox9.Enabled = false;
      CommentStartTextBox9.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentStartTextBox9.Location = new Point(128, 337);
      CommentStartTextBox9.Multiline = false;
      CommentStartTextBox9.Name = "CommentStartTextBox9";
      CommentStartTextBox9.Size = new Size(178, 24);
      CommentStartTextBox9.TabIndex = 27;
      CommentStartTextBox9.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentStartTextBox9.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentEnableCheckBox9
      // 
      CommentEnableCheckBox9.CheckAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox9.Dock = DockStyle.Fill;
      CommentEnableCheckBox9.Location = new Point(3, 337);
      CommentEnableCheckBox9.Name = "CommentEnableCheckBox9";
      CommentEnableCheckBox9.RightToLeft = RightToLeft.No;
      CommentEnableCheckBox9.Size = new Size(119, 24);
      CommentEnableCheckBox9.TabIndex = 26;
      CommentEnableCheckBox9.Text = "Comment 9";
      CommentEnableCheckBox9.TextAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox9.UseVisualStyleBackColor = true;
      CommentEnableCheckBox9.CheckedChanged += new EventHandler(AnyEnableCheckBox_CheckedChanged);
      // 
      // CommentStartTextBox2
      // 
      CommentStartTextBox2.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentStartTextBox2, 2);
      CommentStartTextBox2.Dock = DockStyle.Fill;
      CommentStartTextBox2.Enabled = false;
      CommentStartTextBox2.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentStartTextBox2.Location = new Point(128, 127);
      CommentStartTextBox2.Multiline = false;
      CommentStartTextBox2.Name = "CommentStartTextBox2";
      CommentStartTextBox2.Size = new Size(178, 24);
      CommentStartTextBox2.TabIndex = 6;
      CommentStartTextBox2.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentStartTextBox2.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentEnableCheckBox3
      // 
      CommentEnableCheckBox3.CheckAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox3.Dock = DockStyle.Fill;
      CommentEnableCheckBox3.Location = new Point(3, 157);
      CommentEnableCheckBox3.Name = "CommentEnableCheckBox3";
      CommentEnableCheckBox3.RightToLeft = RightToLeft.No;
      CommentEnableCheckBox3.Size = new Size(119, 24);
      CommentEnableCheckBox3.TabIndex = 8;
      CommentEnableCheckBox3.Text = "Comment 3";
      CommentEnableCheckBox3.TextAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox3.UseVisualStyleBackColor = true;
      CommentEnableCheckBox3.CheckedChanged += new EventHandler(AnyEnableCheckBox_CheckedChanged);
      // 
      // CommentEndTextBox4
      // 
      CommentEndTextBox4.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentEndTextBox4, 2);
      CommentEndTextBox4.Dock = DockStyle.Fill;
      CommentEndTextBox4.Enabled = false;
      CommentEndTextBox4.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentEndTextBox4.Location = new Point(312, 187);
      CommentEndTextBox4.Multiline = false;
      CommentEndTextBox4.Name = "CommentEndTextBox4";
      CommentEndTextBox4.Size = new Size(181, 24);
      CommentEndTextBox4.TabIndex = 13;
      CommentEndTextBox4.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentEndTextBox4.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentStartTextBox6
      // 
      CommentStartTextBox6.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentStartTextBox6, 2);
      CommentStartTextBox6.Dock = DockStyle.Fill;
      CommentStartTextBox6.Enabled = false;
      CommentStartTextBox6.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentStartTextBox6.Location = new Point(128, 247);
      CommentStartTextBox6.Multiline = false;
      CommentStartTextBox6.Name = "CommentStartTextBox6";
      CommentStartTextBox6.Size = new Size(178, 24);
      CommentStartTextBox6.TabIndex = 18;
      CommentStartTextBox6.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentStartTextBox6.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // StartLabel
      // 
      CommentsTableLayoutPanel.SetColumnSpan(StartLabel, 2);
      StartLabel.Dock = DockStyle.Fill;
      StartLabel.Location = new Point(128, 67);
      StartLabel.Margin = new Padding(3);
      StartLabel.Name = "StartLabel";
      StartLabel.Size = new Size(178, 24);
      StartLabel.TabIndex = 0;
      StartLabel.Text = "Start";
      StartLabel.TextAlign = ContentAlignment.MiddleCenter;
      // 
      // CommentStartTextBox3
      // 
      CommentStartTextBox3.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentStartTextBox3, 2);
      CommentStartTextBox3.Dock = DockStyle.Fill;
      CommentStartTextBox3.Enabled = false;
      CommentStartTextBox3.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentStartTextBox3.Location = new Point(128, 157);
      CommentStartTextBox3.Multiline = false;
      CommentStartTextBox3.Name = "CommentStartTextBox3";
      CommentStartTextBox3.Size = new Size(178, 24);
      CommentStartTextBox3.TabIndex = 9;
      CommentStartTextBox3.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentStartTextBox3.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // EndLabel
      // 
      CommentsTableLayoutPanel.SetColumnSpan(EndLabel, 2);
      EndLabel.Dock = DockStyle.Fill;
      EndLabel.Location = new Point(312, 67);
      EndLabel.Margin = new Padding(3);
      EndLabel.Name = "EndLabel";
      EndLabel.Size = new Size(181, 24);
      EndLabel.TabIndex = 1;
      EndLabel.Text = "End";
      EndLabel.TextAlign = ContentAlignment.MiddleCenter;
      // 
      // CommentEndTextBox1
      // 
      CommentEndTextBox1.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentEndTextBox1, 2);
      CommentEndTextBox1.Dock = DockStyle.Fill;
      CommentEndTextBox1.Enabled = false;
      CommentEndTextBox1.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentEndTextBox1.Location = new Point(312, 97);
      CommentEndTextBox1.Multiline = false;
      CommentEndTextBox1.Name = "CommentEndTextBox1";
      CommentEndTextBox1.Size = new Size(181, 24);
      CommentEndTextBox1.TabIndex = 4;
      CommentEndTextBox1.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentEndTextBox1.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentStartTextBox5
      // 
      CommentStartTextBox5.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentStartTextBox5, 2);
      CommentStartTextBox5.Dock = DockStyle.Fill;
      CommentStartTextBox5.Enabled = false;
      CommentStartTextBox5.HighlightTexts.AddRange(new string[] { "\\Value", "\\Delta", "\\10", "\\13" });
      CommentStartTextBox5.Location = new Point(128, 217);
      CommentStartTextBox5.Multiline = false;
      CommentStartTextBox5.Name = "CommentStartTextBox5";
      CommentStartTextBox5.Size = new Size(178, 24);
      CommentStartTextBox5.TabIndex = 15;
      CommentStartTextBox5.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentStartTextBox5.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentEndTextBox3
      // 
      CommentEndTextBox3.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentEndTextBox3, 2);
      CommentEndTextBox3.Dock = DockStyle.Fill;
      CommentEndTextBox3.Enabled = false;
      CommentEndTextBox3.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentEndTextBox3.Location = new Point(312, 157);
      CommentEndTextBox3.Multiline = false;
      CommentEndTextBox3.Name = "CommentEndTextBox3";
      CommentEndTextBox3.Size = new Size(181, 24);
      CommentEndTextBox3.TabIndex = 10;
      CommentEndTextBox3.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentEndTextBox3.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentStartTextBox1
      // 
      CommentStartTextBox1.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentStartTextBox1, 2);
      CommentStartTextBox1.Dock = DockStyle.Fill;
      CommentStartTextBox1.Enabled = false;
      CommentStartTextBox1.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentStartTextBox1.Location = new Point(128, 97);
      CommentStartTextBox1.Multiline = false;
      CommentStartTextBox1.Name = "CommentStartTextBox1";
      CommentStartTextBox1.Size = new Size(178, 24);
      CommentStartTextBox1.TabIndex = 3;
      CommentStartTextBox1.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentStartTextBox1.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentEnableCheckBox2
      // 
      CommentEnableCheckBox2.CheckAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox2.Dock = DockStyle.Fill;
      CommentEnableCheckBox2.Location = new Point(3, 127);
      CommentEnableCheckBox2.Name = "CommentEnableCheckBox2";
      CommentEnableCheckBox2.RightToLeft = RightToLeft.No;
      CommentEnableCheckBox2.Size = new Size(119, 24);
      CommentEnableCheckBox2.TabIndex = 5;
      CommentEnableCheckBox2.Text = "Comment 2";
      CommentEnableCheckBox2.TextAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox2.UseVisualStyleBackColor = true;
      CommentEnableCheckBox2.CheckedChanged += new EventHandler(AnyEnableCheckBox_CheckedChanged);
      // 
      // CommentEnableCheckBox4
      // 
      CommentEnableCheckBox4.CheckAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox4.Dock = DockStyle.Fill;
      CommentEnableCheckBox4.Location = new Point(3, 187);
      CommentEnableCheckBox4.Name = "CommentEnableCheckBox4";
      CommentEnableCheckBox4.RightToLeft = RightToLeft.No;
      CommentEnableCheckBox4.Size = new Size(119, 24);
      CommentEnableCheckBox4.TabIndex = 11;
      CommentEnableCheckBox4.Text = "Comment 4";
      CommentEnableCheckBox4.TextAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox4.UseVisualStyleBackColor = true;
      CommentEnableCheckBox4.CheckedChanged += new EventHandler(AnyEnableCheckBox_CheckedChanged);
      // 
      // CommentEnableCheckBox6
      // 
      CommentEnableCheckBox6.CheckAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox6.Dock = DockStyle.Fill;
      CommentEnableCheckBox6.Location = new Point(3, 247);
      CommentEnableCheckBox6.Name = "CommentEnableCheckBox6";
      CommentEnableCheckBox6.RightToLeft = RightToLeft.No;
      CommentEnableCheckBox6.Size = new Size(119, 24);
      CommentEnableCheckBox6.TabIndex = 17;
      CommentEnableCheckBox6.Text = "Comment 6";
      CommentEnableCheckBox6.TextAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox6.UseVisualStyleBackColor = true;
      CommentEnableCheckBox6.CheckedChanged += new EventHandler(AnyEnableCheckBox_CheckedChanged);
      // 
      // CommentEnableCheckBox1
      // 
      CommentEnableCheckBox1.CheckAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox1.Dock = DockStyle.Fill;
      CommentEnableCheckBox1.Location = new Point(3, 97);
      CommentEnableCheckBox1.Name = "CommentEnableCheckBox1";
      CommentEnableCheckBox1.RightToLeft = RightToLeft.No;
      CommentEnableCheckBox1.Size = new Size(119, 24);
      CommentEnableCheckBox1.TabIndex = 2;
      CommentEnableCheckBox1.Text = "Comment 1";
      CommentEnableCheckBox1.TextAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox1.UseVisualStyleBackColor = true;
      CommentEnableCheckBox1.CheckedChanged += new EventHandler(AnyEnableCheckBox_CheckedChanged);
      // 
      // CommentEnableCheckBox7
      // 
      CommentEnableCheckBox7.CheckAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox7.Dock = DockStyle.Fill;
      CommentEnableCheckBox7.Location = new Point(3, 277);
      CommentEnableCheckBox7.Name = "CommentEnableCheckBox7";
      CommentEnableCheckBox7.RightToLeft = RightToLeft.No;
      CommentEnableCheckBox7.Size = new Size(119, 24);
      CommentEnableCheckBox7.TabIndex = 20;
      CommentEnableCheckBox7.Text = "Comment 7";
      CommentEnableCheckBox7.TextAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox7.UseVisualStyleBackColor = true;
      CommentEnableCheckBox7.CheckedChanged += new EventHandler(AnyEnableCheckBox_CheckedChanged);
      // 
      // CommentEnableCheckBox8
      // 
      CommentEnableCheckBox8.CheckAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox8.Dock = DockStyle.Fill;
      CommentEnableCheckBox8.Location = new Point(3, 307);
      CommentEnableCheckBox8.Name = "CommentEnableCheckBox8";
      CommentEnableCheckBox8.RightToLeft = RightToLeft.No;
      CommentEnableCheckBox8.Size = new Size(119, 24);
      CommentEnableCheckBox8.TabIndex = 23;
      CommentEnableCheckBox8.Text = "Comment 8";
      CommentEnableCheckBox8.TextAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox8.UseVisualStyleBackColor = true;
      CommentEnableCheckBox8.CheckedChanged += new EventHandler(AnyEnableCheckBox_CheckedChanged);
      // 
      // CommentStartTextBox7
      // 
      CommentStartTextBox7.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentStartTextBox7, 2);
      CommentStartTextBox7.Dock = DockStyle.Fill;
      CommentStartTextBox7.Enabled = false;
      CommentStartTextBox7.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentStartTextBox7.Location = new Point(128, 277);
      CommentStartTextBox7.Multiline = false;
      CommentStartTextBox7.Name = "CommentStartTextBox7";
      CommentStartTextBox7.Size = new Size(178, 24);
      CommentStartTextBox7.TabIndex = 21;
      CommentStartTextBox7.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentStartTextBox7.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentStartTextBox8
      // 
      CommentStartTextBox8.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentStartTextBox8, 2);
      CommentStartTextBox8.Dock = DockStyle.Fill;
      CommentStartTextBox8.Enabled = false;
      CommentStartTextBox8.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentStartTextBox8.Location = new Point(128, 307);
      CommentStartTextBox8.Multiline = false;
      CommentStartTextBox8.Name = "CommentStartTextBox8";
      CommentStartTextBox8.Size = new Size(178, 24);
      CommentStartTextBox8.TabIndex = 24;
      CommentStartTextBox8.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentStartTextBox8.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentEndTextBox5
      // 
      CommentEndTextBox5.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentEndTextBox5, 2);
      CommentEndTextBox5.Dock = DockStyle.Fill;
      CommentEndTextBox5.Enabled = false;
      CommentEndTextBox5.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentEndTextBox5.Location = new Point(312, 217);
      CommentEndTextBox5.Multiline = false;
      CommentEndTextBox5.Name = "CommentEndTextBox5";
      CommentEndTextBox5.Size = new Size(181, 24);
      CommentEndTextBox5.TabIndex = 16;
      CommentEndTextBox5.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentEndTextBox5.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentEndTextBox6
      // 
      CommentEndTextBox6.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentEndTextBox6, 2);
      CommentEndTextBox6.Dock = DockStyle.Fill;
      CommentEndTextBox6.Enabled = false;
      CommentEndTextBox6.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentEndTextBox6.Location = new Point(312, 247);
      CommentEndTextBox6.Multiline = false;
      CommentEndTextBox6.Name = "CommentEndTextBox6";
      CommentEndTextBox6.Size = new Size(181, 24);
      CommentEndTextBox6.TabIndex = 19;
      CommentEndTextBox6.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentEndTextBox6.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentEndTextBox9
      // 
      CommentEndTextBox9.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentEndTextBox9, 2);
      CommentEndTextBox9.Dock = DockStyle.Fill;
      CommentEndTextBox9.Enabled = false;
      CommentEndTextBox9.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentEndTextBox9.Location = new Point(312, 337);
      CommentEndTextBox9.Multiline = false;
      CommentEndTextBox9.Name = "CommentEndTextBox9";
      CommentEndTextBox9.Size = new Size(181, 24);
      CommentEndTextBox9.TabIndex = 28;
      CommentEndTextBox9.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentEndTextBox9.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentEndTextBox10
      // 
      CommentEndTextBox10.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentEndTextBox10, 2);
      CommentEndTextBox10.Dock = DockStyle.Fill;
      CommentEndTextBox10.Enabled = false;
      CommentEndTextBox10.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentEndTextBox10.Location = new Point(312, 367);
      CommentEndTextBox10.Multiline = false;
      CommentEndTextBox10.Name = "CommentEndTextBox10";
      CommentEndTextBox10.Size = new Size(181, 24);
      CommentEndTextBox10.TabIndex = 31;
      CommentEndTextBox10.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentEndTextBox10.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentEnableCheckBox5
      // 
      CommentEnableCheckBox5.AutoSize = true;
      CommentEnableCheckBox5.CheckAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox5.Dock = DockStyle.Fill;
      CommentEnableCheckBox5.Location = new Point(3, 217);
      CommentEnableCheckBox5.Name = "CommentEnableCheckBox5";
      CommentEnableCheckBox5.Size = new Size(119, 24);
      CommentEnableCheckBox5.TabIndex = 14;
      CommentEnableCheckBox5.Text = "Comment 5";
      CommentEnableCheckBox5.TextAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox5.UseVisualStyleBackColor = true;
      CommentEnableCheckBox5.CheckedChanged += new EventHandler(AnyEnableCheckBox_CheckedChanged);
      // 
      // CommentStartTextBox4
      // 
      CommentStartTextBox4.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentStartTextBox4, 2);
      CommentStartTextBox4.Dock = DockStyle.Fill;
      CommentStartTextBox4.Enabled = false;
      CommentStartTextBox4.HighlightTexts.AddRange(new string[] { "\\Value", "\\Delta", "\\10", "\\13" });
      CommentStartTextBox4.Location = new Point(128, 187);
      CommentStartTextBox4.Multiline = false;
      CommentStartTextBox4.Name = "CommentStartTextBox4";
      CommentStartTextBox4.Size = new Size(178, 24);
      CommentStartTextBox4.TabIndex = 12;
      CommentStartTextBox4.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentStartTextBox4.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentEndTextBox2
      // 
      CommentEndTextBox2.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentEndTextBox2, 2);
      CommentEndTextBox2.Dock = DockStyle.Fill;
      CommentEndTextBox2.Enabled = false;
      CommentEndTextBox2.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentEndTextBox2.Location = new Point(312, 127);
      CommentEndTextBox2.Multiline = false;
      CommentEndTextBox2.Name = "CommentEndTextBox2";
      CommentEndTextBox2.Size = new Size(181, 24);
      CommentEndTextBox2.TabIndex = 7;
      CommentEndTextBox2.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentEndTextBox2.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentEnableCheckBox10
      // 
      CommentEnableCheckBox10.AutoSize = true;
      CommentEnableCheckBox10.CheckAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox10.Dock = DockStyle.Fill;
      CommentEnableCheckBox10.Location = new Point(3, 367);
      CommentEnableCheckBox10.Name = "CommentEnableCheckBox10";
      CommentEnableCheckBox10.Size = new Size(119, 24);
      CommentEnableCheckBox10.TabIndex = 29;
      CommentEnableCheckBox10.Text = "Comment 10";
      CommentEnableCheckBox10.TextAlign = ContentAlignment.MiddleRight;
      CommentEnableCheckBox10.UseVisualStyleBackColor = true;
      CommentEnableCheckBox10.CheckedChanged += new EventHandler(AnyEnableCheckBox_CheckedChanged);
      // 
      // CommentStartTextBox10
      // 
      CommentStartTextBox10.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentStartTextBox10, 2);
      CommentStartTextBox10.Dock = DockStyle.Fill;
      CommentStartTextBox10.Enabled = false;
      CommentStartTextBox10.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentStartTextBox10.Location = new Point(128, 367);
      CommentStartTextBox10.Multiline = false;
      CommentStartTextBox10.Name = "CommentStartTextBox10";
      CommentStartTextBox10.Size = new Size(178, 24);
      CommentStartTextBox10.TabIndex = 30;
      CommentStartTextBox10.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentStartTextBox10.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentEndTextBox8
      // 
      CommentEndTextBox8.AutoHighlightColor = Color.Blue;
      CommentsTableLayoutPanel.SetColumnSpan(CommentEndTextBox8, 2);
      CommentEndTextBox8.Dock = DockStyle.Fill;
      CommentEndTextBox8.Enabled = false;
      CommentEndTextBox8.HighlightTexts.AddRange(new string[] { "\\Value", "\\10", "\\13" });
      CommentEndTextBox8.Location = new Point(312, 307);
      CommentEndTextBox8.Multiline = false;
      CommentEndTextBox8.Name = "CommentEndTextBox8";
      CommentEndTextBox8.Size = new Size(181, 24);
      CommentEndTextBox8.TabIndex = 25;
      CommentEndTextBox8.PropertyChanged += new PropertyChangedEventHandler(AnyTextBox_PropertyChanged);
      CommentEndTextBox8.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // ProgramNumberEnableCheckBox
      // 
      ProgramNumberEnableCheckBox.AutoSize = true;
      ProgramNumberEnableCheckBox.CheckAlign = ContentAlignment.MiddleRight;
      ProgramNumberEnableCheckBox.Dock = DockStyle.Fill;
      ProgramNumberEnableCheckBox.Location = new Point(2, 22);
      ProgramNumberEnableCheckBox.Margin = new Padding(2);
      ProgramNumberEnableCheckBox.Name = "ProgramNumberEnableCheckBox";
      ProgramNumberEnableCheckBox.Size = new Size(121, 20);
      ProgramNumberEnableCheckBox.TabIndex = 0;
      ProgramNumberEnableCheckBox.Text = "Program #";
      ProgramNumberEnableCheckBox.TextAlign = ContentAlignment.MiddleRight;
      ProgramNumberEnableCheckBox.UseVisualStyleBackColor = true;
      ProgramNumberEnableCheckBox.CheckedChanged += new EventHandler(AnyEnableCheckBox_CheckedChanged);
      // 
      // ProgramNumberNumericUpDown
      // 
      ProgramNumberNumericUpDown.DigitsDisplayed = 1U;
      ProgramNumberNumericUpDown.Dock = DockStyle.Fill;
      ProgramNumberNumericUpDown.Enabled = false;
      ProgramNumberNumericUpDown.Location = new Point(127, 22);
      ProgramNumberNumericUpDown.Margin = new Padding(2);
      ProgramNumberNumericUpDown.Maximum = new decimal(new int[] { 9999, 0, 0, 0 });
      ProgramNumberNumericUpDown.Name = "ProgramNumberNumericUpDown";
      ProgramNumberNumericUpDown.Size = new Size(88, 20);
      ProgramNumberNumericUpDown.TabIndex = 1;
      ProgramNumberNumericUpDown.ValueChanged += new EventHandler(AnyEnableCheckBox_CheckedChanged);
      ProgramNumberNumericUpDown.KeyPress += new KeyPressEventHandler(AnyTextBox_KeyPress);
      // 
      // CommentsControl
      // 
      this.AutoScaleDimensions = new SizeF(96F, 96F);
      this.AutoScaleMode = AutoScaleMode.Dpi;
      this.Controls.Add(CommentsTableLayoutPanel);
      this.Margin = new Padding(0);
      this.Name = "CommentsControl";
      this.Size = new Size(496, 431);
      CommentsTableLayoutPanel.ResumeLayout(false);
      CommentsTableLayoutPanel.PerformLayout();
      ((ISupportInitialize)ProgramNumberNumericUpDown).EndInit();
      this.ResumeLayout(false);
    }
  }
}
