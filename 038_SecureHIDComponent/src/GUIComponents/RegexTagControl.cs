/*
 * Shows ten consecutive entries of an HIDConfig as a grid of rows, each with an enable check box,
 * a regex text box, an output text box and a test button. Bind attaches the rows to entries index
 * through index+9 with WinForms data bindings, so edits write straight back into those entries;
 * before binding it clears earlier bindings, relabels the rows and fills the text boxes. While
 * Bind runs, a flag stops the change handlers from raising SettingsChanged. A test button click
 * maps the button's table row back to a configuration index and raises RegexTest with that row's
 * regex text.
 */
using SecureHIDComponent.Configuration;
using System;
using System.Drawing;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Windows.Forms;
using Predator.GUI;

namespace SecureHIDComponent.GUIComponents
{
	/// <summary>
	/// Summary description for RegexTagControl
	/// </summary>
	public class RegexTagControl :  System.Windows.Forms.UserControl
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;
		/// <summary>
		/// Test buttons for rows 2 to 10 sit in table column 3, one per table row; the click
		/// handler relies on that row position to find both the entry and the regex text box.
		/// </summary>
		private System.Windows.Forms.Button RegexTestButton10;
		private System.Windows.Forms.Button RegexTestButton9;
		private System.Windows.Forms.Button RegexTestButton8;
		private System.Windows.Forms.Button RegexTestButton7;
		private System.Windows.Forms.Button RegexTestButton6;
		private System.Windows.Forms.Button RegexTestButton5;
		private System.Windows.Forms.Button RegexTestButton4;
		private System.Windows.Forms.Button RegexTestButton3;
		private System.Windows.Forms.Button RegexTestButton2;
		/// <summary>
		/// Enable check boxes in table column 0, table rows 2 to 11; their Checked state is the
		/// only binding that writes an entry's Enabled value.
		/// </summary>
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
		private System.Windows.Forms.TableLayoutPanel RegexTableLayoutPanel;
		private System.Windows.Forms.Label RegexLabel;
		private System.Windows.Forms.Label OutputLabel;
		/// <summary>
		/// Regex text boxes in table column 1; AnyRegexTestButton_Click reads the regex from this
		/// column of the clicked row.
		/// </summary>
		private HighlightTextBox RegexTextBox1;
		private HighlightTextBox RegexTextBox2;
		private HighlightTextBox RegexTextBox3;
		private HighlightTextBox RegexTextBox4;
		private HighlightTextBox RegexTextBox5;
		private HighlightTextBox RegexTextBox6;
		private HighlightTextBox RegexTextBox7;
		private HighlightTextBox RegexTextBox8;
		private HighlightTextBox RegexTextBox9;
		private HighlightTextBox RegexTextBox10;
		/// <summary>
		/// Output text boxes in table column 2, each set up in InitializeComponent with the same
		/// highlight patterns.
		/// </summary>
		private HighlightTextBox OutputTextBox1;
		private HighlightTextBox OutputTextBox2;
		private HighlightTextBox OutputTextBox3;
		private HighlightTextBox OutputTextBox4;
		private HighlightTextBox OutputTextBox5;
		private HighlightTextBox OutputTextBox6;
		private HighlightTextBox OutputTextBox7;
		private HighlightTextBox OutputTextBox8;
		private HighlightTextBox OutputTextBox9;
		private HighlightTextBox OutputTextBox10;
		/// <summary>
		/// First row's test button, placed at table row 2, column 3, and wired to the same click
		/// handler as the others.
		/// </summary>
		private Button RegexTestButton1;
		/// <summary>
		/// Serves both as the default header text and as the data member name that Bind uses for
		/// the regex text box bindings.
		/// </summary>
		private const string m_DefaultTagTitle= "Regex";
		/// <summary>
		/// Backing value for TagTitle; SetupLabels also uses it to build fallback row captions such
		/// as "Regex 4".
		/// </summary>
		private string	m_TagTitle = m_DefaultTagTitle;
		/// <summary>
		/// Optional captions for the check boxes; index 0 labels row 1, and any index past 9 is
		/// ignored by SetupLabels.
		/// </summary>
		private StringCollection m_RowLabels = new StringCollection();

		/// <summary>
		/// Backing delegate for SettingsChanged; the custom add and remove accessors combine
		/// handlers into it, and OnSettingsChanged invokes it.
		/// </summary>
		private EventHandler m_SettingsChanged;
		/// <summary>
		/// event thats fires when the user change some of the settings using this control
		/// </summary>
		public event System.EventHandler SettingsChanged
		{
			add { m_SettingsChanged += value; }
			remove { m_SettingsChanged -= value; }
		}

		/// <summary>
		/// Handler type for RegexTest, which receives the regex text of the clicked row and the
		/// configuration index of that row.
		/// </summary>
		[Serializable,System.Runtime.InteropServices.ComVisible(true)]
		public delegate void RegexTestHandler (object sender, RegexTestEventArgs e);
		private RegexTestHandler m_RegexTest;
		/// <summary>
		/// event thats fires when the user clikcs on the regex test button
		/// </summary>
		public event RegexTestHandler RegexTest
		{
			add { m_RegexTest += value; }
			remove { m_RegexTest -= value; }
		}

		/// <summary>
		/// fires the settings changed events if wanted
		/// </summary>
		private void OnSettingsChanged()
		{
			// Bind clears this flag while it rebinds, so filling and binding the rows does not
			// report a user change.
			if (m_SettingsChangeEventEnabledFlag == true)
			{
				// With no subscribers the delegate is null, so the check avoids a
				// NullReferenceException.
				if (m_SettingsChanged != null)
				{
					m_SettingsChanged(this, new EventArgs());
				}
			}
		}
		/// <summary>
		/// InitializeComponent builds the table with every row disabled and captioned "Item n"; the
		/// rows stay that way until Bind runs.
		/// </summary>
		public RegexTagControl()
		{
			InitializeComponent();
		}
		/// <summary>
		/// This property holds the levels names for the items that is listed as a need to see list
		/// <remarks>
		/// the order is:<br></br>
		/// RowLabels[0] equal the label for ItemEnableCheckBox1<br></br>
		/// RowLabels[1] equal the label for ItemEnableCheckBox2<br></br>
		/// and so on ...<br></br>
		/// the rest labels are optional
		/// </remarks>
		/// </summary>
		[System.ComponentModel.Editor("System.Windows.Forms.Design.StringCollectionEditor, " +
			"System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a",
			typeof(System.Drawing.Design.UITypeEditor))]
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)]
		public StringCollection RowLabels
		{
			// Returns the live collection, so captions added to it take effect the next time
			// SetupLabels runs.
			get{ return m_RowLabels; }
			set{ m_RowLabels = value; }
		}

		/// <summary>
		/// This property holds the control title as it shows as the control label
		/// <example>
		/// [RegexTagControl = new RegexTagControl();<br></br>
		/// RegexTagControl.TagTitle = "My Specialized Tag Title";]
		/// </example>
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)]
		[DefaultValue("Regex")]
		public string TagTitle
		{
			get
			{
				// A null title is replaced by "Regex" when read, so callers never get null.
				if (m_TagTitle == null)
					m_TagTitle = m_DefaultTagTitle;

				return m_TagTitle;
			}
			set
			{
				// Assigning null resets the title to "Regex" rather than storing null.
				if (value != null)
					this.m_TagTitle = value;
				else
					this.m_TagTitle = m_DefaultTagTitle;

				// Only the header label changes here; fallback check box captions built from the
				// title are refreshed only when SetupLabels runs again, in Load or in Bind.
				this.RegexLabel.Text = this.m_TagTitle;
			}
		}
		#region Events

		/// <summary>
		/// update the levels names in the GUI 
		/// </summary>
		private void TagControl_Load(object sender, EventArgs e)
		{
			// Applies RowLabels and TagTitle to the check boxes once the control is loaded.
			SetupLabels();
		}

		/// <summary>
		/// one of the regex test buttons was clicked - check which and set on the test event
		/// </summary>
		private void AnyRegexTestButton_Click(object sender, EventArgs e)
		{
			// check weather someone his listening to the event else there is no point in continuing
			if (m_RegexTest == null) return;

			// The handler is meant for the test buttons; anything that is not a Control is
			// ignored.
			Control SelectedControl = sender as Control;
			if (SelectedControl == null)
				return;

			//find out the control's line in the table and find out the index
			int SelectedControlsRow = this.RegexTableLayoutPanel.GetRow(SelectedControl);
			// Rows 0 and 1 hold the spacer and headers, so item rows begin at table row 2. With
			// RegexTestButton3 in row 4 and m_IndexOffset 10, the index is (4-2)+10 = 12. A row
			// below 2 would wrap when cast to uint.
			uint IndexOfConfiguration = (uint)(SelectedControlsRow-2)+ m_IndexOffset;

			// fire the event with the arguments that was requested
			Control TextBoxThatContainsTheRegex = this.RegexTableLayoutPanel.GetControlFromPosition(1,SelectedControlsRow);
			// Reads the text currently shown in the box, which the Text binding keeps in step with
			// the entry's Regex value.
			string RegexText = TextBoxThatContainsTheRegex.Text;

			// Handlers get the control as sender and decide on their own how to test the regex.
			m_RegexTest(this,new RegexTestEventArgs { Regex = RegexText, ConfigIndex = IndexOfConfiguration });
		}

		/// <summary>
		/// access OnSettingsChanged event
		/// </summary>
		private void AnyTextBox_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			// Raises SettingsChanged for any property change on a text box; OnSettingsChanged
			// drops it while Bind runs.
			OnSettingsChanged();
		}

		/// <summary>
		/// access OnSettingsChanged event
		/// </summary>
		private void AnyCheckBox_CheckedChanged(object sender, System.EventArgs e)
		{
			// Toggling a check box reports a settings change unless Bind is running.
			OnSettingsChanged();
		}
		/// <summary>
		/// access OnSettingsChanged event
		/// </summary>
		private void AnyTextModify_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
		{
			// Control characters such as backspace or enter return early, so only printable
			// keystrokes raise SettingsChanged.
			if (Char.IsControl(e.KeyChar)) return;
			OnSettingsChanged();
		}
		#endregion
		#region Public Members
		#region Binding
		/// <summary>
		/// disconnect all the existing text bindings to the current form
		/// </summary>
		private void ClearBindings()
		{
			// Adding a second binding for the same control property throws, so Bind must empty
			// every collection first. Each row's regex box, output box, test button and check box
			// is cleared.
			this.RegexTextBox1.DataBindings.Clear();
			this.RegexTextBox2.DataBindings.Clear();
			this.RegexTextBox3.DataBindings.Clear();
			this.RegexTextBox4.DataBindings.Clear();
			this.RegexTextBox5.DataBindings.Clear();
			this.RegexTextBox6.DataBindings.Clear();
			this.RegexTextBox7.DataBindings.Clear();
			this.RegexTextBox8.DataBindings.Clear();
			this.RegexTextBox9.DataBindings.Clear();
			this.RegexTextBox10.DataBindings.Clear();
			this.OutputTextBox1.DataBindings.Clear();
			this.OutputTextBox2.DataBindings.Clear();
			this.OutputTextBox3.DataBindings.Clear();
			this.OutputTextBox4.DataBindings.Clear();
			this.OutputTextBox5.DataBindings.Clear();
			this.OutputTextBox6.DataBindings.Clear();
			this.OutputTextBox7.DataBindings.Clear();
			this.OutputTextBox8.DataBindings.Clear();
			this.OutputTextBox9.DataBindings.Clear();
			this.OutputTextBox10.DataBindings.Clear();

			// The test buttons carry Enabled bindings from the previous Bind.
			this.RegexTestButton1.DataBindings.Clear();
			this.RegexTestButton2.DataBindings.Clear();
			this.RegexTestButton3.DataBindings.Clear();
			this.RegexTestButton4.DataBindings.Clear();
			this.RegexTestButton5.DataBindings.Clear();
			this.RegexTestButton6.DataBindings.Clear();
			this.RegexTestButton7.DataBindings.Clear();
			this.RegexTestButton8.DataBindings.Clear();
			this.RegexTestButton9.DataBindings.Clear();
			this.RegexTestButton10.DataBindings.Clear();

            // The check boxes carry the Checked binding that writes an entry's Enabled value.
            this.ItemEnableCheckBox1.DataBindings.Clear();
            this.ItemEnableCheckBox2.DataBindings.Clear();
            this.ItemEnableCheckBox3.DataBindings.Clear();
            this.ItemEnableCheckBox4.DataBindings.Clear();
            this.ItemEnableCheckBox5.DataBindings.Clear();
            this.ItemEnableCheckBox6.DataBindings.Clear();
            this.ItemEnableCheckBox7.DataBindings.Clear();
            this.ItemEnableCheckBox8.DataBindings.Clear();
            this.ItemEnableCheckBox9.DataBindings.Clear();
            this.ItemEnableCheckBox10.DataBindings.Clear();
		}

		/// <summary>
		/// Bind sets this; UpdateGUIToConfiguration and the test button handler add it to a row
		/// number to get the entry index.
		/// </summary>
		private uint							m_IndexOffset = 0; // this is the index inside the Configuration array that is the current Table base 
		/// <summary>
		/// Starts false, so nothing is reported before the first Bind completes.
		/// </summary>
		private bool							m_SettingsChangeEventEnabledFlag = false;
		/// <summary>
		/// Entries are read through its indexer at m_IndexOffset to m_IndexOffset+9; it is null
		/// until Bind runs.
		/// </summary>
		private HIDConfig m_Settings;

        /// <summary>
		/// binds the rows of the control to the configuration items starting at index
		/// </summary>
		/// <param name="config"></param>
		/// <param name="index">
		/// this is the index inside the Configuration array that is the current Table beginning
		/// </param>
		public void Bind(ref HIDConfig config, uint index)
		{
			// The order matters: events are stopped first, old bindings removed, labels refreshed,
			// the offset and config stored before UpdateGUIToConfiguration reads them, and
			// bindings added last. The config must hold entries index through index+9.
			this.m_SettingsChangeEventEnabledFlag = false;

			// dissconnect everything if needed
			this.ClearBindings();
			// setup the labels for the Row Labels
			this.SetupLabels();

			// set the current tag base index
			m_IndexOffset = index;

			// set a local reference to the configuration
			m_Settings = config;

			// set GUI to hold the values extracted from the configuration
			this.UpdateGUIToConfiguration();

			// enable or disable the controls according to the items enable states
			this.RegexTextBox1.Enabled = this.OutputTextBox1.Enabled = this.ItemEnableCheckBox1.Checked = this.RegexTestButton1.Enabled = config[index].Enabled;
			// Chained assignment runs right to left, so entry index+1's Enabled value sets the
			// button, check box, output box and regex box of row 2 in one pass, giving each row
			// its starting state before the bindings exist.
			this.RegexTextBox2.Enabled = this.OutputTextBox2.Enabled = this.ItemEnableCheckBox2.Checked = this.RegexTestButton2.Enabled = config[index+1].Enabled;
			this.RegexTextBox3.Enabled = this.OutputTextBox3.Enabled = this.ItemEnableCheckBox3.Checked = this.RegexTestButton3.Enabled = config[index+2].Enabled;
			this.RegexTextBox4.Enabled = this.OutputTextBox4.Enabled = this.ItemEnableCheckBox4.Checked = this.RegexTestButton4.Enabled = config[index+3].Enabled;
			this.RegexTextBox5.Enabled = this.OutputTextBox5.Enabled = this.ItemEnableCheckBox5.Checked = this.RegexTestButton5.Enabled = config[index+4].Enabled;
			this.RegexTextBox6.Enabled = this.OutputTextBox6.Enabled = this.ItemEnableCheckBox6.Checked = this.RegexTestButton6.Enabled = config[index+5].Enabled;
			this.RegexTextBox7.Enabled = this.OutputTextBox7.Enabled = this.ItemEnableCheckBox7.Checked = this.RegexTestButton7.Enabled = config[index+6].Enabled;
			this.RegexTextBox8.Enabled = this.OutputTextBox8.Enabled = this.ItemEnableCheckBox8.Checked = this.RegexTestButton8.Enabled = config[index+7].Enabled;
			this.RegexTextBox9.Enabled = this.OutputTextBox9.Enabled = this.ItemEnableCheckBox9.Checked = this.RegexTestButton9.Enabled = config[index+8].Enabled;
			this.RegexTextBox10.Enabled = this.OutputTextBox10.Enabled = this.ItemEnableCheckBox10.Checked = this.RegexTestButton10.Enabled = config[index+9].Enabled;
			

			// create and fill in binding for the regex textBox
			this.RegexTextBox1.DataBindings.Add("Text", config[index],m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
			// The data member is the constant "Regex", so the box's Text is bound to the entry's
			// Regex property. OnPropertyChanged pushes every edit into the entry at once rather
			// than on validation.
			this.RegexTextBox2.DataBindings.Add("Text", config[index+1],m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox3.DataBindings.Add("Text", config[index+2],m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox4.DataBindings.Add("Text", config[index+3],m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox5.DataBindings.Add("Text", config[index+4],m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox6.DataBindings.Add("Text", config[index+5],m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox7.DataBindings.Add("Text", config[index+6],m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox8.DataBindings.Add("Text", config[index+7],m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox9.DataBindings.Add("Text", config[index+8],m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox10.DataBindings.Add("Text", config[index+9],m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);

			// create and fill in binding for the checkboxes and textboxes
			this.RegexTextBox1.DataBindings.Add("Enabled",config[index],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			// Each regex box follows its entry's Enabled value; the loop near the end of Bind
			// makes this binding read only.
			this.RegexTextBox2.DataBindings.Add("Enabled",config[index+1],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox3.DataBindings.Add("Enabled",config[index+2],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox4.DataBindings.Add("Enabled",config[index+3],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox5.DataBindings.Add("Enabled",config[index+4],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox6.DataBindings.Add("Enabled",config[index+5],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox7.DataBindings.Add("Enabled",config[index+6],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox8.DataBindings.Add("Enabled",config[index+7],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox9.DataBindings.Add("Enabled",config[index+8],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTextBox10.DataBindings.Add("Enabled",config[index+9],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);

			// create and fill in binding for the test MessageBox buttons
			this.RegexTestButton1.DataBindings.Add("Enabled",config[index],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			// Test buttons are usable only for enabled entries; this binding also becomes read
			// only after the loop.
			this.RegexTestButton2.DataBindings.Add("Enabled",config[index+1],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTestButton3.DataBindings.Add("Enabled",config[index+2],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTestButton4.DataBindings.Add("Enabled",config[index+3],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTestButton5.DataBindings.Add("Enabled",config[index+4],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTestButton6.DataBindings.Add("Enabled",config[index+5],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTestButton7.DataBindings.Add("Enabled",config[index+6],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTestButton8.DataBindings.Add("Enabled",config[index+7],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTestButton9.DataBindings.Add("Enabled",config[index+8],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.RegexTestButton10.DataBindings.Add("Enabled",config[index+9],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);

			// create and fill in binding for the output textboxes
			this.OutputTextBox1.DataBindings.Add("Text",config[index],"Output",true,DataSourceUpdateMode.OnPropertyChanged);
			// Output text is written back to each entry's Output property as the user types.
			this.OutputTextBox2.DataBindings.Add("Text",config[index+1],"Output",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox3.DataBindings.Add("Text",config[index+2],"Output",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox4.DataBindings.Add("Text",config[index+3],"Output",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox5.DataBindings.Add("Text",config[index+4],"Output",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox6.DataBindings.Add("Text",config[index+5],"Output",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox7.DataBindings.Add("Text",config[index+6],"Output",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox8.DataBindings.Add("Text",config[index+7],"Output",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox9.DataBindings.Add("Text",config[index+8],"Output",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox10.DataBindings.Add("Text",config[index+9],"Output",true,DataSourceUpdateMode.OnPropertyChanged);

			// Output boxes follow Enabled the same way as the regex boxes and are made read only
			// by the same loop.
			this.OutputTextBox1.DataBindings.Add("Enabled",config[index],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox2.DataBindings.Add("Enabled",config[index+1],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox3.DataBindings.Add("Enabled",config[index+2],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox4.DataBindings.Add("Enabled",config[index+3],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox5.DataBindings.Add("Enabled",config[index+4],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox6.DataBindings.Add("Enabled",config[index+5],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox7.DataBindings.Add("Enabled",config[index+6],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox8.DataBindings.Add("Enabled",config[index+7],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox9.DataBindings.Add("Enabled",config[index+8],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.OutputTextBox10.DataBindings.Add("Enabled",config[index+9],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);

			// The loop only changes bindings whose control property is Enabled. These check box
			// bindings target Checked, so they stay two-way and remain the path by which the user
			// turns an entry on or off.
			this.ItemEnableCheckBox1.DataBindings.Add("Checked",config[index],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.ItemEnableCheckBox2.DataBindings.Add("Checked",config[index+1],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.ItemEnableCheckBox3.DataBindings.Add("Checked",config[index+2],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.ItemEnableCheckBox4.DataBindings.Add("Checked",config[index+3],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.ItemEnableCheckBox5.DataBindings.Add("Checked",config[index+4],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.ItemEnableCheckBox6.DataBindings.Add("Checked",config[index+5],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.ItemEnableCheckBox7.DataBindings.Add("Checked",config[index+6],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.ItemEnableCheckBox8.DataBindings.Add("Checked",config[index+7],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.ItemEnableCheckBox9.DataBindings.Add("Checked",config[index+8],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);
			this.ItemEnableCheckBox10.DataBindings.Add("Checked",config[index+9],"Enabled",true,DataSourceUpdateMode.OnPropertyChanged);

			// The Enabled bindings only read: under Mono ShowDialog (the regex test) disables this
			// window, and a two-way binding would write that False into the entries.
			foreach (Control control in this.RegexTableLayoutPanel.Controls)
				foreach (Binding binding in control.DataBindings)
					if (binding.PropertyName == "Enabled") binding.DataSourceUpdateMode = DataSourceUpdateMode.Never;

			// set the flag to on
			this.m_SettingsChangeEventEnabledFlag = true;
		}
		
		/// <summary>
		/// this function sets the GUI to reflect the configuration class values
		/// </summary>
		internal void UpdateGUIToConfiguration()
		{
			// Requires Bind to have set m_Settings and m_IndexOffset; it copies each entry's Regex
			// into row 1 to 10 of the regex column.
			this.RegexTextBox1.Text = m_Settings[m_IndexOffset].Regex;
			this.RegexTextBox2.Text = m_Settings[m_IndexOffset+1].Regex;
			this.RegexTextBox3.Text = m_Settings[m_IndexOffset+2].Regex;
			this.RegexTextBox4.Text = m_Settings[m_IndexOffset+3].Regex;
			this.RegexTextBox5.Text = m_Settings[m_IndexOffset+4].Regex;
			this.RegexTextBox6.Text = m_Settings[m_IndexOffset+5].Regex;
			this.RegexTextBox7.Text = m_Settings[m_IndexOffset+6].Regex;
			this.RegexTextBox8.Text = m_Settings[m_IndexOffset+7].Regex;
			this.RegexTextBox9.Text = m_Settings[m_IndexOffset+8].Regex;
			this.RegexTextBox10.Text = m_Settings[m_IndexOffset+9].Regex;

			// Output values fill the second column the same way; entry m_IndexOffset+9 goes to the
			// tenth row.
			this.OutputTextBox1.Text = m_Settings[m_IndexOffset].Output;
			this.OutputTextBox2.Text = m_Settings[m_IndexOffset+1].Output;
			this.OutputTextBox3.Text = m_Settings[m_IndexOffset+2].Output;
			this.OutputTextBox4.Text = m_Settings[m_IndexOffset+3].Output;
			this.OutputTextBox5.Text = m_Settings[m_IndexOffset+4].Output;
			this.OutputTextBox6.Text = m_Settings[m_IndexOffset+5].Output;
			this.OutputTextBox7.Text = m_Settings[m_IndexOffset+6].Output;
			this.OutputTextBox8.Text = m_Settings[m_IndexOffset+7].Output;
			this.OutputTextBox9.Text = m_Settings[m_IndexOffset+8].Output;
			this.OutputTextBox10.Text = m_Settings[m_IndexOffset+9].Output;
		}

		#endregion

		#region TypeEditors
		/// <summary>
		/// this function setup some of the key controls according to RowLabels
		/// <see cref="RowLabels"/>
		/// </summary>
		private void SetupLabels()
		{
			// A caption comes from RowLabels when enough labels exist, otherwise from the title
			// and row number. With three labels and the default title, rows 1 to 3 use those
			// labels and row 4 reads "Regex 4".
			this.ItemEnableCheckBox1.Text = (m_RowLabels.Count >= 1) ? m_RowLabels[0]:m_TagTitle+" 1";
			this.ItemEnableCheckBox2.Text = (m_RowLabels.Count >= 2) ? m_RowLabels[1]:m_TagTitle+" 2";
			this.ItemEnableCheckBox3.Text = (m_RowLabels.Count >= 3) ? m_RowLabels[2]:m_TagTitle+" 3";
			this.ItemEnableCheckBox4.Text = (m_RowLabels.Count >= 4) ? m_RowLabels[3]:m_TagTitle+" 4";
			this.ItemEnableCheckBox5.Text = (m_RowLabels.Count >= 5) ? m_RowLabels[4]:m_TagTitle+" 5";
			this.ItemEnableCheckBox6.Text = (m_RowLabels.Count >= 6) ? m_RowLabels[5]:m_TagTitle+" 6";
			this.ItemEnableCheckBox7.Text = (m_RowLabels.Count >= 7) ? m_RowLabels[6]:m_TagTitle+" 7";
			this.ItemEnableCheckBox8.Text = (m_RowLabels.Count >= 8) ? m_RowLabels[7]:m_TagTitle+" 8";
			this.ItemEnableCheckBox9.Text = (m_RowLabels.Count >= 9) ? m_RowLabels[8]:m_TagTitle+" 9";
			// The tenth row needs at least ten labels; any further labels are never shown.
			this.ItemEnableCheckBox10.Text = (m_RowLabels.Count >= 10) ? m_RowLabels[9]:m_TagTitle+" 10";
		}
		#endregion
		#endregion
		#region Component Designer generated code
		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Managed components are released only when called from Dispose, not from a finalizer.
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			// The base class disposes the child controls, including the table and every row
			// control.
			base.Dispose( disposing );
		}

		/// <summary>
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.RegexTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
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
			this.RegexTextBox1 = new HighlightTextBox();
			this.RegexTextBox2 = new HighlightTextBox();
			this.RegexTextBox3 = new HighlightTextBox();
			this.RegexTextBox4 = new HighlightTextBox();
			this.RegexTextBox5 = new HighlightTextBox();
			this.RegexTextBox6 = new HighlightTextBox();
			this.RegexTextBox7 = new HighlightTextBox();
			this.RegexTextBox8 = new HighlightTextBox();
			this.RegexTextBox9 = new HighlightTextBox();
			this.RegexTextBox10 = new HighlightTextBox();
			this.OutputTextBox1 = new HighlightTextBox();
			this.OutputTextBox2 = new HighlightTextBox();
			this.OutputTextBox3 = new HighlightTextBox();
			this.OutputTextBox4 = new HighlightTextBox();
			this.OutputTextBox5 = new HighlightTextBox();
			this.OutputTextBox6 = new HighlightTextBox();
			this.OutputTextBox7 = new HighlightTextBox();
			this.OutputTextBox8 = new HighlightTextBox();
			this.OutputTextBox9 = new HighlightTextBox();
			this.OutputTextBox10 = new HighlightTextBox();
			this.RegexTestButton1 = new System.Windows.Forms.Button();
			this.RegexTableLayoutPanel.SuspendLayout();
			this.SuspendLayout();
			// 
			// RegexTableLayoutPanel
			// 
			this.RegexTableLayoutPanel.BackColor = System.Drawing.SystemColors.Control;
			this.RegexTableLayoutPanel.ColumnCount = 4;
			this.RegexTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 95F));
			this.RegexTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
			this.RegexTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
			this.RegexTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 31F));
			this.RegexTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTestButton10, 3, 11);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTestButton9, 3, 10);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTestButton8, 3, 9);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTestButton7, 3, 8);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTestButton6, 3, 7);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTestButton5, 3, 6);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTestButton4, 3, 5);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTestButton3, 3, 4);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTestButton2, 3, 3);
			this.RegexTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox1, 0, 2);
			this.RegexTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox2, 0, 3);
			this.RegexTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox3, 0, 4);
			this.RegexTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox4, 0, 5);
			this.RegexTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox5, 0, 6);
			this.RegexTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox6, 0, 7);
			this.RegexTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox7, 0, 8);
			this.RegexTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox8, 0, 9);
			this.RegexTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox9, 0, 10);
			this.RegexTableLayoutPanel.Controls.Add(this.ItemEnableCheckBox10, 0, 11);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexLabel, 1, 1);
			this.RegexTableLayoutPanel.Controls.Add(this.OutputLabel, 2, 1);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTextBox1, 1, 2);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTextBox2, 1, 3);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTextBox3, 1, 4);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTextBox4, 1, 5);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTextBox5, 1, 6);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTextBox6, 1, 7);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTextBox7, 1, 8);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTextBox8, 1, 9);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTextBox9, 1, 10);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTextBox10, 1, 11);
			this.RegexTableLayoutPanel.Controls.Add(this.OutputTextBox1, 2, 2);
			this.RegexTableLayoutPanel.Controls.Add(this.OutputTextBox2, 2, 3);
			this.RegexTableLayoutPanel.Controls.Add(this.OutputTextBox3, 2, 4);
			this.RegexTableLayoutPanel.Controls.Add(this.OutputTextBox4, 2, 5);
			this.RegexTableLayoutPanel.Controls.Add(this.OutputTextBox5, 2, 6);
			this.RegexTableLayoutPanel.Controls.Add(this.OutputTextBox6, 2, 7);
			this.RegexTableLayoutPanel.Controls.Add(this.OutputTextBox7, 2, 8);
			this.RegexTableLayoutPanel.Controls.Add(this.OutputTextBox8, 2, 9);
			this.RegexTableLayoutPanel.Controls.Add(this.OutputTextBox9, 2, 10);
			this.RegexTableLayoutPanel.Controls.Add(this.OutputTextBox10, 2, 11);
			this.RegexTableLayoutPanel.Controls.Add(this.RegexTestButton1, 3, 2);
			this.RegexTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
			this.RegexTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
			this.RegexTableLayoutPanel.Name = "RegexTableLayoutPanel";
			this.RegexTableLayoutPanel.RowCount = 14;
			this.RegexTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.RegexTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.RegexTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.RegexTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.RegexTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.RegexTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.RegexTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.RegexTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.RegexTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.RegexTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.RegexTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.RegexTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.RegexTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.RegexTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.RegexTableLayoutPanel.Size = new System.Drawing.Size(512, 484);
			this.RegexTableLayoutPanel.TabIndex = 1;
			// 
			// RegexTestButton10
			// 
			this.RegexTestButton10.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTestButton10.Enabled = false;
			this.RegexTestButton10.Location = new System.Drawing.Point(481, 313);
			this.RegexTestButton10.Margin = new System.Windows.Forms.Padding(0);
			this.RegexTestButton10.Name = "RegexTestButton10";
			this.RegexTestButton10.Size = new System.Drawing.Size(31, 30);
			this.RegexTestButton10.TabIndex = 61;
			this.RegexTestButton10.Text = "...";
			this.RegexTestButton10.UseVisualStyleBackColor = true;
			this.RegexTestButton10.Click += new System.EventHandler(this.AnyRegexTestButton_Click);
			// 
			// RegexTestButton9
			// 
			this.RegexTestButton9.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTestButton9.Enabled = false;
			this.RegexTestButton9.Location = new System.Drawing.Point(481, 283);
			this.RegexTestButton9.Margin = new System.Windows.Forms.Padding(0);
			this.RegexTestButton9.Name = "RegexTestButton9";
			this.RegexTestButton9.Size = new System.Drawing.Size(31, 30);
			this.RegexTestButton9.TabIndex = 60;
			this.RegexTestButton9.Text = "...";
			this.RegexTestButton9.UseVisualStyleBackColor = true;
			this.RegexTestButton9.Click += new System.EventHandler(this.AnyRegexTestButton_Click);
			// 
			// RegexTestButton8
			// 
			this.RegexTestButton8.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTestButton8.Enabled = false;
			this.RegexTestButton8.Location = new System.Drawing.Point(481, 253);
			this.RegexTestButton8.Margin = new System.Windows.Forms.Padding(0);
			this.RegexTestButton8.Name = "RegexTestButton8";
			this.RegexTestButton8.Size = new System.Drawing.Size(31, 30);
			this.RegexTestButton8.TabIndex = 59;
			this.RegexTestButton8.Text = "...";
			this.RegexTestButton8.UseVisualStyleBackColor = true;
			this.RegexTestButton8.Click += new System.EventHandler(this.AnyRegexTestButton_Click);
			// 
			// RegexTestButton7
			// 
			this.RegexTestButton7.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTestButton7.Enabled = false;
			this.RegexTestButton7.Location = new System.Drawing.Point(481, 223);
			this.RegexTestButton7.Margin = new System.Windows.Forms.Padding(0);
			this.RegexTestButton7.Name = "RegexTestButton7";
			this.RegexTestButton7.Size = new System.Drawing.Size(31, 30);
			this.RegexTestButton7.TabIndex = 58;
			this.RegexTestButton7.Text = "...";
			this.RegexTestButton7.UseVisualStyleBackColor = true;
			this.RegexTestButton7.Click += new System.EventHandler(this.AnyRegexTestButton_Click);
			// 
			// RegexTestButton6
			// 
			this.RegexTestButton6.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTestButton6.Enabled = false;
			this.RegexTestButton6.Location = new System.Drawing.Point(481, 193);
			this.RegexTestButton6.Margin = new System.Windows.Forms.Padding(0);
			this.RegexTestButton6.Name = "RegexTestButton6";
			this.RegexTestButton6.Size = new System.Drawing.Size(31, 30);
			this.RegexTestButton6.TabIndex = 57;
			this.RegexTestButton6.Text = "...";
			this.RegexTestButton6.UseVisualStyleBackColor = true;
			this.RegexTestButton6.Click += new System.EventHandler(this.AnyRegexTestButton_Click);
			// 
			// RegexTestButton5
			// 
			this.RegexTestButton5.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTestButton5.Enabled = false;
			this.RegexTestButton5.Location = new System.Drawing.Point(481, 163);
			this.RegexTestButton5.Margin = new System.Windows.Forms.Padding(0);
			this.RegexTestButton5.Name = "RegexTestButton5";
			this.RegexTestButton5.Size = new System.Drawing.Size(31, 30);
			this.RegexTestButton5.TabIndex = 56;
			this.RegexTestButton5.Text = "...";
			this.RegexTestButton5.UseVisualStyleBackColor = true;
			this.RegexTestButton5.Click += new System.EventHandler(this.AnyRegexTestButton_Click);
			// 
			// RegexTestButton4
			// 
			this.RegexTestButton4.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTestButton4.Enabled = false;
			this.RegexTestButton4.Location = new System.Drawing.Point(481, 133);
			this.RegexTestButton4.Margin = new System.Windows.Forms.Padding(0);
			this.RegexTestButton4.Name = "RegexTestButton4";
			this.RegexTestButton4.Size = new System.Drawing.Size(31, 30);
			this.RegexTestButton4.TabIndex = 55;
			this.RegexTestButton4.Text = "...";
			this.RegexTestButton4.UseVisualStyleBackColor = true;
			this.RegexTestButton4.Click += new System.EventHandler(this.AnyRegexTestButton_Click);
			// 
			// RegexTestButton3
			// 
			this.RegexTestButton3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTestButton3.Enabled = false;
			this.RegexTestButton3.Location = new System.Drawing.Point(481, 103);
			this.RegexTestButton3.Margin = new System.Windows.Forms.Padding(0);
			this.RegexTestButton3.Name = "RegexTestButton3";
			this.RegexTestButton3.Size = new System.Drawing.Size(31, 30);
			this.RegexTestButton3.TabIndex = 54;
			this.RegexTestButton3.Text = "...";
			this.RegexTestButton3.UseVisualStyleBackColor = true;
			this.RegexTestButton3.Click += new System.EventHandler(this.AnyRegexTestButton_Click);
			// 
			// RegexTestButton2
			// 
			this.RegexTestButton2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTestButton2.Enabled = false;
			this.RegexTestButton2.Location = new System.Drawing.Point(481, 73);
			this.RegexTestButton2.Margin = new System.Windows.Forms.Padding(0);
			this.RegexTestButton2.Name = "RegexTestButton2";
			this.RegexTestButton2.Size = new System.Drawing.Size(31, 30);
			this.RegexTestButton2.TabIndex = 53;
			this.RegexTestButton2.Text = "...";
			this.RegexTestButton2.UseVisualStyleBackColor = true;
			this.RegexTestButton2.Click += new System.EventHandler(this.AnyRegexTestButton_Click);
			// 
			// ItemEnableCheckBox1
			// 
			this.ItemEnableCheckBox1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ItemEnableCheckBox1.Location = new System.Drawing.Point(3, 46);
			this.ItemEnableCheckBox1.Name = "ItemEnableCheckBox1";
			this.ItemEnableCheckBox1.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.ItemEnableCheckBox1.Size = new System.Drawing.Size(89, 24);
			this.ItemEnableCheckBox1.TabIndex = 4;
			this.ItemEnableCheckBox1.Text = "Item 1";
			this.ItemEnableCheckBox1.UseVisualStyleBackColor = true;
			// 
			// ItemEnableCheckBox2
			// 
			this.ItemEnableCheckBox2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ItemEnableCheckBox2.Location = new System.Drawing.Point(3, 76);
			this.ItemEnableCheckBox2.Name = "ItemEnableCheckBox2";
			this.ItemEnableCheckBox2.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.ItemEnableCheckBox2.Size = new System.Drawing.Size(89, 24);
			this.ItemEnableCheckBox2.TabIndex = 9;
			this.ItemEnableCheckBox2.Text = "Item 2";
			this.ItemEnableCheckBox2.UseVisualStyleBackColor = true;
			// 
			// ItemEnableCheckBox3
			// 
			this.ItemEnableCheckBox3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ItemEnableCheckBox3.Location = new System.Drawing.Point(3, 106);
			this.ItemEnableCheckBox3.Name = "ItemEnableCheckBox3";
			this.ItemEnableCheckBox3.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.ItemEnableCheckBox3.Size = new System.Drawing.Size(89, 24);
			this.ItemEnableCheckBox3.TabIndex = 14;
			this.ItemEnableCheckBox3.Text = "Item 3";
			this.ItemEnableCheckBox3.UseVisualStyleBackColor = true;
			// 
			// ItemEnableCheckBox4
			// 
			this.ItemEnableCheckBox4.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ItemEnableCheckBox4.Location = new System.Drawing.Point(3, 136);
			this.ItemEnableCheckBox4.Name = "ItemEnableCheckBox4";
			this.ItemEnableCheckBox4.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.ItemEnableCheckBox4.Size = new System.Drawing.Size(89, 24);
			this.ItemEnableCheckBox4.TabIndex = 19;
			this.ItemEnableCheckBox4.Text = "Item 4";
			this.ItemEnableCheckBox4.UseVisualStyleBackColor = true;
			// 
			// ItemEnableCheckBox5
			// 
			this.ItemEnableCheckBox5.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ItemEnableCheckBox5.Location = new System.Drawing.Point(3, 166);
			this.ItemEnableCheckBox5.Name = "ItemEnableCheckBox5";
			this.ItemEnableCheckBox5.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.ItemEnableCheckBox5.Size = new System.Drawing.Size(89, 24);
			this.ItemEnableCheckBox5.TabIndex = 24;
			this.ItemEnableCheckBox5.Text = "Item 5";
			this.ItemEnableCheckBox5.UseVisualStyleBackColor = true;
			// 
			// ItemEnableCheckBox6
			// 
			this.ItemEnableCheckBox6.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ItemEnableCheckBox6.Location = new System.Drawing.Point(3, 196);
			this.ItemEnableCheckBox6.Name = "ItemEnableCheckBox6";
			this.ItemEnableCheckBox6.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.ItemEnableCheckBox6.Size = new System.Drawing.Size(89, 24);
			this.ItemEnableCheckBox6.TabIndex = 29;
			this.ItemEnableCheckBox6.Text = "Item 6";
			this.ItemEnableCheckBox6.UseVisualStyleBackColor = true;
			// 
			// ItemEnableCheckBox7
			// 
			this.ItemEnableCheckBox7.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ItemEnableCheckBox7.Location = new System.Drawing.Point(3, 226);
			this.ItemEnableCheckBox7.Name = "ItemEnableCheckBox7";
			this.ItemEnableCheckBox7.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.ItemEnableCheckBox7.Size = new System.Drawing.Size(89, 24);
			this.ItemEnableCheckBox7.TabIndex = 34;
			this.ItemEnableCheckBox7.Text = "Item 7";
			this.ItemEnableCheckBox7.UseVisualStyleBackColor = true;
			// 
			// ItemEnableCheckBox8
			// 
			this.ItemEnableCheckBox8.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ItemEnableCheckBox8.Location = new System.Drawing.Point(3, 256);
			this.ItemEnableCheckBox8.Name = "ItemEnableCheckBox8";
			this.ItemEnableCheckBox8.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.ItemEnableCheckBox8.Size = new System.Drawing.Size(89, 24);
			this.ItemEnableCheckBox8.TabIndex = 39;
			this.ItemEnableCheckBox8.Text = "Item 8";
			this.ItemEnableCheckBox8.UseVisualStyleBackColor = true;
			// 
			// ItemEnableCheckBox9
			// 
			this.ItemEnableCheckBox9.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ItemEnableCheckBox9.Location = new System.Drawing.Point(3, 286);
			this.ItemEnableCheckBox9.Name = "ItemEnableCheckBox9";
			this.ItemEnableCheckBox9.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.ItemEnableCheckBox9.Size = new System.Drawing.Size(89, 24);
			this.ItemEnableCheckBox9.TabIndex = 44;
			this.ItemEnableCheckBox9.Text = "Item 9";
			this.ItemEnableCheckBox9.UseVisualStyleBackColor = true;
			// 
			// ItemEnableCheckBox10
			// 
			this.ItemEnableCheckBox10.Dock = System.Windows.Forms.DockStyle.Fill;
			this.ItemEnableCheckBox10.Location = new System.Drawing.Point(3, 316);
			this.ItemEnableCheckBox10.Name = "ItemEnableCheckBox10";
			this.ItemEnableCheckBox10.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.ItemEnableCheckBox10.Size = new System.Drawing.Size(89, 24);
			this.ItemEnableCheckBox10.TabIndex = 49;
			this.ItemEnableCheckBox10.Text = "Item 10";
			this.ItemEnableCheckBox10.UseVisualStyleBackColor = true;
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
			// RegexTextBox1
			// 
			this.RegexTextBox1.AutoHighlightColor = System.Drawing.Color.Blue;
			this.RegexTextBox1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTextBox1.Enabled = false;
			this.RegexTextBox1.Location = new System.Drawing.Point(98, 46);
			this.RegexTextBox1.Multiline = false;
			this.RegexTextBox1.Name = "RegexTextBox1";
			this.RegexTextBox1.Size = new System.Drawing.Size(187, 24);
			this.RegexTextBox1.TabIndex = 5;
			// 
			// RegexTextBox2
			// 
			this.RegexTextBox2.AutoHighlightColor = System.Drawing.Color.Blue;
			this.RegexTextBox2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTextBox2.Enabled = false;
			this.RegexTextBox2.Location = new System.Drawing.Point(98, 76);
			this.RegexTextBox2.Multiline = false;
			this.RegexTextBox2.Name = "RegexTextBox2";
			this.RegexTextBox2.Size = new System.Drawing.Size(187, 24);
			this.RegexTextBox2.TabIndex = 10;
			// 
			// RegexTextBox3
			// 
			this.RegexTextBox3.AutoHighlightColor = System.Drawing.Color.Blue;
			this.RegexTextBox3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTextBox3.Enabled = false;
			this.RegexTextBox3.Location = new System.Drawing.Point(98, 106);
			this.RegexTextBox3.Multiline = false;
			this.RegexTextBox3.Name = "RegexTextBox3";
			this.RegexTextBox3.Size = new System.Drawing.Size(187, 24);
			this.RegexTextBox3.TabIndex = 15;
			// 
			// RegexTextBox4
			// 
			this.RegexTextBox4.AutoHighlightColor = System.Drawing.Color.Blue;
			this.RegexTextBox4.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTextBox4.Enabled = false;
			this.RegexTextBox4.Location = new System.Drawing.Point(98, 136);
			this.RegexTextBox4.Multiline = false;
			this.RegexTextBox4.Name = "RegexTextBox4";
			this.RegexTextBox4.Size = new System.Drawing.Size(187, 24);
			this.RegexTextBox4.TabIndex = 20;
			// 
			// RegexTextBox5
			// 
			this.RegexTextBox5.AutoHighlightColor = System.Drawing.Color.Blue;
			this.RegexTextBox5.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTextBox5.Enabled = false;
			this.RegexTextBox5.Location = new System.Drawing.Point(98, 166);
			this.RegexTextBox5.Multiline = false;
			this.RegexTextBox5.Name = "RegexTextBox5";
			this.RegexTextBox5.Size = new System.Drawing.Size(187, 24);
			this.RegexTextBox5.TabIndex = 25;
			// 
			// RegexTextBox6
			// 
			this.RegexTextBox6.AutoHighlightColor = System.Drawing.Color.Blue;
			this.RegexTextBox6.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTextBox6.Enabled = false;
			this.RegexTextBox6.Location = new System.Drawing.Point(98, 196);
			this.RegexTextBox6.Multiline = false;
			this.RegexTextBox6.Name = "RegexTextBox6";
			this.RegexTextBox6.Size = new System.Drawing.Size(187, 24);
			this.RegexTextBox6.TabIndex = 30;
			// 
			// RegexTextBox7
			// 
			this.RegexTextBox7.AutoHighlightColor = System.Drawing.Color.Blue;
			this.RegexTextBox7.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTextBox7.Enabled = false;
			this.RegexTextBox7.Location = new System.Drawing.Point(98, 226);
			this.RegexTextBox7.Multiline = false;
			this.RegexTextBox7.Name = "RegexTextBox7";
			this.RegexTextBox7.Size = new System.Drawing.Size(187, 24);
			this.RegexTextBox7.TabIndex = 35;
			// 
			// RegexTextBox8
			// 
			this.RegexTextBox8.AutoHighlightColor = System.Drawing.Color.Blue;
			this.RegexTextBox8.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTextBox8.Enabled = false;
			this.RegexTextBox8.Location = new System.Drawing.Point(98, 256);
			this.RegexTextBox8.Multiline = false;
			this.RegexTextBox8.Name = "RegexTextBox8";
			this.RegexTextBox8.Size = new System.Drawing.Size(187, 24);
			this.RegexTextBox8.TabIndex = 40;
			// 
			// RegexTextBox9
			// 
			this.RegexTextBox9.AutoHighlightColor = System.Drawing.Color.Blue;
			this.RegexTextBox9.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTextBox9.Enabled = false;
			this.RegexTextBox9.Location = new System.Drawing.Point(98, 286);
			this.RegexTextBox9.Multiline = false;
			this.RegexTextBox9.Name = "RegexTextBox9";
			this.RegexTextBox9.Size = new System.Drawing.Size(187, 24);
			this.RegexTextBox9.TabIndex = 45;
			// 
			// RegexTextBox10
			// 
			this.RegexTextBox10.AutoHighlightColor = System.Drawing.Color.Blue;
			this.RegexTextBox10.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTextBox10.Enabled = false;
			this.RegexTextBox10.Location = new System.Drawing.Point(98, 316);
			this.RegexTextBox10.Multiline = false;
			this.RegexTextBox10.Name = "RegexTextBox10";
			this.RegexTextBox10.Size = new System.Drawing.Size(187, 24);
			this.RegexTextBox10.TabIndex = 50;
			// 
			// OutputTextBox1
			// 
			this.OutputTextBox1.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox1.Enabled = false;
			this.OutputTextBox1.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue3\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue4\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue5\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue6\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue7\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue8\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue9\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox1.HighlightTexts.AddRange(new string[] {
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
            "\\13"});
			this.OutputTextBox1.Location = new System.Drawing.Point(291, 46);
			this.OutputTextBox1.Multiline = false;
			this.OutputTextBox1.Name = "OutputTextBox1";
			this.OutputTextBox1.Size = new System.Drawing.Size(187, 24);
			this.OutputTextBox1.TabIndex = 6;
			// 
			// OutputTextBox2
			// 
			this.OutputTextBox2.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox2.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox2.Enabled = false;
			this.OutputTextBox2.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue3\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue4\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue5\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue6\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue7\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue8\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue9\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox2.HighlightTexts.AddRange(new string[] {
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
            "\\13"});
			this.OutputTextBox2.Location = new System.Drawing.Point(291, 76);
			this.OutputTextBox2.Multiline = false;
			this.OutputTextBox2.Name = "OutputTextBox2";
			this.OutputTextBox2.Size = new System.Drawing.Size(187, 24);
			this.OutputTextBox2.TabIndex = 11;
			// 
			// OutputTextBox3
			// 
			this.OutputTextBox3.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox3.Enabled = false;
			this.OutputTextBox3.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue3\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue4\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue5\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue6\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue7\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue8\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue9\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox3.HighlightTexts.AddRange(new string[] {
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
            "\\13"});
			this.OutputTextBox3.Location = new System.Drawing.Point(291, 106);
			this.OutputTextBox3.Multiline = false;
			this.OutputTextBox3.Name = "OutputTextBox3";
			this.OutputTextBox3.Size = new System.Drawing.Size(187, 24);
			this.OutputTextBox3.TabIndex = 16;
			// 
			// OutputTextBox4
			// 
			this.OutputTextBox4.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox4.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox4.Enabled = false;
			this.OutputTextBox4.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue3\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue4\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue5\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue6\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue7\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue8\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue9\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox4.HighlightTexts.AddRange(new string[] {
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
            "\\13"});
			this.OutputTextBox4.Location = new System.Drawing.Point(291, 136);
			this.OutputTextBox4.Multiline = false;
			this.OutputTextBox4.Name = "OutputTextBox4";
			this.OutputTextBox4.Size = new System.Drawing.Size(187, 24);
			this.OutputTextBox4.TabIndex = 21;
			// 
			// OutputTextBox5
			// 
			this.OutputTextBox5.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox5.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox5.Enabled = false;
			this.OutputTextBox5.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue3\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue4\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue5\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue6\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue7\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue8\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue9\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox5.HighlightTexts.AddRange(new string[] {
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
            "\\13"});
			this.OutputTextBox5.Location = new System.Drawing.Point(291, 166);
			this.OutputTextBox5.Multiline = false;
			this.OutputTextBox5.Name = "OutputTextBox5";
			this.OutputTextBox5.Size = new System.Drawing.Size(187, 24);
			this.OutputTextBox5.TabIndex = 26;
			// 
			// OutputTextBox6
			// 
			this.OutputTextBox6.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox6.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox6.Enabled = false;
			this.OutputTextBox6.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue3\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue4\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue5\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue6\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue7\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue8\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue9\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox6.HighlightTexts.AddRange(new string[] {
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
            "\\13"});
			this.OutputTextBox6.Location = new System.Drawing.Point(291, 196);
			this.OutputTextBox6.Multiline = false;
			this.OutputTextBox6.Name = "OutputTextBox6";
			this.OutputTextBox6.Size = new System.Drawing.Size(187, 24);
			this.OutputTextBox6.TabIndex = 31;
			// 
			// OutputTextBox7
			// 
			this.OutputTextBox7.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox7.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox7.Enabled = false;
			this.OutputTextBox7.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue3\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue4\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue5\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue6\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue7\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue8\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue9\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox7.HighlightTexts.AddRange(new string[] {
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
            "\\13"});
			this.OutputTextBox7.Location = new System.Drawing.Point(291, 226);
			this.OutputTextBox7.Multiline = false;
			this.OutputTextBox7.Name = "OutputTextBox7";
			this.OutputTextBox7.Size = new System.Drawing.Size(187, 24);
			this.OutputTextBox7.TabIndex = 36;
			// 
			// OutputTextBox8
			// 
			this.OutputTextBox8.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox8.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox8.Enabled = false;
			this.OutputTextBox8.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue3\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue4\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue5\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue6\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue7\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue8\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue9\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox8.HighlightTexts.AddRange(new string[] {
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
            "\\13"});
			this.OutputTextBox8.Location = new System.Drawing.Point(291, 256);
			this.OutputTextBox8.Multiline = false;
			this.OutputTextBox8.Name = "OutputTextBox8";
			this.OutputTextBox8.Size = new System.Drawing.Size(187, 24);
			this.OutputTextBox8.TabIndex = 41;
			// 
			// OutputTextBox9
			// 
			this.OutputTextBox9.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox9.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox9.Enabled = false;
			this.OutputTextBox9.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue3\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue4\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue5\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue6\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue7\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue8\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue9\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox9.HighlightTexts.AddRange(new string[] {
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
            "\\13"});
			this.OutputTextBox9.Location = new System.Drawing.Point(291, 286);
			this.OutputTextBox9.Multiline = false;
			this.OutputTextBox9.Name = "OutputTextBox9";
			this.OutputTextBox9.Size = new System.Drawing.Size(187, 24);
			this.OutputTextBox9.TabIndex = 46;
			// 
			// OutputTextBox10
			// 
			this.OutputTextBox10.AutoHighlightColor = System.Drawing.Color.Blue;
			this.OutputTextBox10.Dock = System.Windows.Forms.DockStyle.Fill;
			this.OutputTextBox10.Enabled = false;
			this.OutputTextBox10.HighlightRegexs.AddRange(new string[] {
            "\\\\ScaledValue\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue1\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue2\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue3\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue4\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue5\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue6\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue7\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue8\\((\\+|\\-)?\\d*\\.?\\d+\\)",
            "\\\\ScaledValue9\\((\\+|\\-)?\\d*\\.?\\d+\\)"});
			this.OutputTextBox10.HighlightTexts.AddRange(new string[] {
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
            "\\13"});
			this.OutputTextBox10.Location = new System.Drawing.Point(291, 316);
			this.OutputTextBox10.Multiline = false;
			this.OutputTextBox10.Name = "OutputTextBox10";
			this.OutputTextBox10.Size = new System.Drawing.Size(187, 24);
			this.OutputTextBox10.TabIndex = 51;
			// 
			// RegexTestButton1
			// 
			this.RegexTestButton1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.RegexTestButton1.Enabled = false;
			this.RegexTestButton1.Location = new System.Drawing.Point(481, 43);
			this.RegexTestButton1.Margin = new System.Windows.Forms.Padding(0);
			this.RegexTestButton1.Name = "RegexTestButton1";
			this.RegexTestButton1.Size = new System.Drawing.Size(31, 30);
			this.RegexTestButton1.TabIndex = 52;
			this.RegexTestButton1.Text = "...";
			this.RegexTestButton1.UseVisualStyleBackColor = true;
			this.RegexTestButton1.Click += new System.EventHandler(this.AnyRegexTestButton_Click);
			// 
			// RegexTagControl
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.RegexTableLayoutPanel);
			this.Margin = new System.Windows.Forms.Padding(0);
			this.Name = "RegexTagControl";
			this.Size = new System.Drawing.Size(512, 484);
			this.RegexTableLayoutPanel.ResumeLayout(false);
			this.ResumeLayout(false);
		}
		#endregion
	}
}
