using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Windows.Forms;


namespace ModBusComponent.GUIComponents
{
	/// <summary>
	/// Control to hold all Modbus Threshold Register Entries.
	/// </summary>
	public partial class ModBusThresholdRegisterControl : UserControl
	{
		/// <summary>
		/// Member variable backing default for output column title.
		/// </summary>
		private const string m_DefaultOutputColumTitle = "Output";

		/// <summary>
		/// Member variable backing default for threshold column title.
		/// </summary>
		private const string m_DefaultThresholdColumTitle = "Threshold %";

		/// <summary>
		/// Member variable backing default display response type.
		/// </summary>
		private const bool m_DefaultDisplayReadType = false;

		/// <summary>
		/// Flag to track whether settings change event is enabled.
		/// </summary>
		private bool m_SettingsChangeEventEnabledFlag;

		/// <summary>
		/// Flag to track dispaly response type.
		/// </summary>
		private bool m_DisplayReadType;

		/// <summary>
		/// Enable checkboxes.
		/// </summary>
		private List<CheckBox> m_EnableControls;

		/// <summary>
		/// Modbus address columns.
		/// </summary>
		private List<NumericUpDown> m_AddressControls;

		/// <summary>
		/// Response type columns.
		/// </summary>
		private List<ComboBox> m_ReadTypeControls;

		/// <summary>
		/// Output decimal equivalent of Modbus response columns.
		/// </summary>
		private List<Predator.GUI.HighlightTextBox> m_OutputTextControls;

		/// <summary>
		/// Threshold percentage columns.
		/// </summary>
		private List<NumericUpDown> m_ThresholdControls;

		/// <summary>
		/// All controls.
		/// </summary>
		private List<Control> m_AllControls;

		/// <summary>
		/// Row labels for Modbus Register entries.
		/// </summary>
		private StringCollection m_RowLabels = new StringCollection();

		/// <summary>
		/// Output column title.
		/// </summary>
		private string m_OutputColumnTitle = m_DefaultOutputColumTitle;

		/// <summary>
		/// Threshold column title.
		/// </summary>
		private string m_ThresholdColumnTitle = m_DefaultThresholdColumTitle;

		/// <summary>
		/// Private constant to hold the list of default row labels
		/// </summary>
		private static readonly List<string> m_DefaultRowLabels = new List<string>
		{
			"1st Register",
			"2nd Register",
			"3rd Register",
			"4th Register",
			"5th Register",
			"6th Register",
			"7th Register",
			"8th Register",
			"9th Register",
			"10th Register"
		};

		/// <summary>
		/// Single event hook up for alarm settings change
		/// </summary>
		private event EventHandler m_SettingsChanged;

		/// <summary>
		/// Public constructor
		/// </summary>
		public ModBusThresholdRegisterControl()
		{
			// Required for Windows Form Designer support
			InitializeComponent();

			// Default labels
			OutputTitleLabel.Text = m_OutputColumnTitle;
			ThresholdPercentLabel.Text = m_ThresholdColumnTitle;

			// Load control collections
			LoadControlCollections();

		}

		/// <summary>
		/// Setup labels.
		/// </summary>
		private void SetupLabels()
		{
			int i = 0;
			foreach (CheckBox cb in m_EnableControls)
			{
				// A row with no entry in RowLabels falls back to its default label. For example,
				// three RowLabels name rows 1 to 3 and rows 4 to 10 use the defaults. RowLabels
				// must not be null here.
				cb.Text = m_RowLabels.Count >= i + 1 ? m_RowLabels[i] : m_DefaultRowLabels[i];
				i++;
			}

			// A null or blank title reverts to the default, and the property setter also updates
			// the header label.
			OutputColumnTitle = String.IsNullOrWhiteSpace(OutputColumnTitle) ? m_DefaultOutputColumTitle : OutputColumnTitle;
			ThresholdColumnTitle = String.IsNullOrWhiteSpace(ThresholdColumnTitle) ? m_DefaultThresholdColumTitle : ThresholdColumnTitle;
		}

		/// <summary>
		/// Load control collections.
		/// </summary>
		private void LoadControlCollections()
		{
			// List position defines the row. Index i in every list is the same row and the same
			// config offset, so all five lists must keep one order and ten entries.
			m_EnableControls = new List<CheckBox>() { EnableCheckBox1, EnableCheckBox2, EnableCheckBox3, EnableCheckBox4, EnableCheckBox5, EnableCheckBox6, EnableCheckBox7, EnableCheckBox8, EnableCheckBox9, EnableCheckBox10 };
			m_AddressControls = new List<NumericUpDown>() { AddressNumericUpDown1, AddressNumericUpDown2, AddressNumericUpDown3, AddressNumericUpDown4,	AddressNumericUpDown5, AddressNumericUpDown6, AddressNumericUpDown7, AddressNumericUpDown8, AddressNumericUpDown9, AddressNumericUpDown10 };
			m_ReadTypeControls = new List<ComboBox>() { ReadTypeComboBox1, ReadTypeComboBox2, ReadTypeComboBox3, ReadTypeComboBox4, ReadTypeComboBox5, ReadTypeComboBox6, ReadTypeComboBox7, ReadTypeComboBox8, ReadTypeComboBox9, ReadTypeComboBox10 };
			m_OutputTextControls = new List<Predator.GUI.HighlightTextBox>() { OutputTextBox1, OutputTextBox2, OutputTextBox3, OutputTextBox4, OutputTextBox5, OutputTextBox6, OutputTextBox7, OutputTextBox8, OutputTextBox9, OutputTextBox10 };
			m_ThresholdControls = new List<NumericUpDown>() { ThresholdNumericUpDown1, ThresholdNumericUpDown2, ThresholdNumericUpDown3, ThresholdNumericUpDown4, ThresholdNumericUpDown5, ThresholdNumericUpDown6, ThresholdNumericUpDown7, ThresholdNumericUpDown8, ThresholdNumericUpDown9, ThresholdNumericUpDown10 };

			// ClearBindings walks only this list, so a control missing from it would keep its old
			// bindings and make the next Bind throw.
			m_AllControls = new List<Control>();
			m_AllControls.AddRange(m_EnableControls);
			m_AllControls.AddRange(m_AddressControls);
			m_AllControls.AddRange(m_ReadTypeControls);
			m_AllControls.AddRange(m_OutputTextControls);
			m_AllControls.AddRange(m_ThresholdControls);
		}

		/// <summary>
		/// Row labels for Modbus Register entries.
		/// </summary>
		[
		Category("Predator Elements"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		Editor("System.Windows.Forms.Design.StringCollectionEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))
		]
		public StringCollection RowLabels
		{
			get { return m_RowLabels; }
			// A replaced collection only reaches the check boxes on the next Bind, through
			// SetupLabels.
			set { m_RowLabels = value; }
		}

		/// <summary>
		/// Output column title.
		/// </summary>
		[
		Category("Predator Elements"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Visible),
		DefaultValue(m_DefaultOutputColumTitle)
		]
		public string OutputColumnTitle
		{
			get { return m_OutputColumnTitle; }
			set { OutputTitleLabel.Text = m_OutputColumnTitle = value; }
		}

		/// <summary>
		/// Threshold column title.
		/// </summary>
		[
		Category("Predator Elements"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Visible),
		DefaultValue(m_DefaultThresholdColumTitle)
		]
		public string ThresholdColumnTitle
		{
			get { return m_ThresholdColumnTitle; }
			set { ThresholdPercentLabel.Text = m_ThresholdColumnTitle = value; }
		}

		/// <summary>
		/// Display response type flag.
		/// </summary>
		[
		Category("Predator Elements"),
		DefaultValue(m_DefaultDisplayReadType)
		]
		public bool DisplayReadType
		{
			get => (m_DisplayReadType);
			set
			{
				m_DisplayReadType = value;
				SetDisplayReadTypeItems(m_DisplayReadType);
			}
		}

		/// <summary>
		/// Make accessible.
		/// </summary>
		/// <param name="enabled">true if enabled, otherwise false.</param>
		private void SetDisplayReadTypeItems(bool enabled)
		{
			ReadTypeComboBox1.Visible = enabled;
			ReadTypeComboBox2.Visible = enabled;
			ReadTypeComboBox3.Visible = enabled;
			ReadTypeComboBox4.Visible = enabled;
			ReadTypeComboBox5.Visible = enabled;
			ReadTypeComboBox6.Visible = enabled;
			ReadTypeComboBox7.Visible = enabled;
			ReadTypeComboBox8.Visible = enabled;
			ReadTypeComboBox9.Visible = enabled;
			ReadTypeComboBox10.Visible = enabled;

			ReadTypeLabel.Visible = enabled;

			if (enabled)
			{
				// Column 2 holds the Read Type label and combos. 160 matches its designer width.
				ModBusTableLayoutPanel.ColumnStyles[2].Width = 160f;
				ModBusTableLayoutPanel.ColumnStyles[2].SizeType = SizeType.Absolute;
			}
			else
			{
				// Zero width with AutoSize collapses the column while its controls are hidden.
				ModBusTableLayoutPanel.ColumnStyles[2].Width = 0f;
				ModBusTableLayoutPanel.ColumnStyles[2].SizeType = SizeType.AutoSize;
			}
		}

		/// <summary>
		/// Clear controls.
		/// </summary>
		private void ClearBindings()
		{
			foreach (var control in m_AllControls)
			{
				control.DataBindings.Clear();
			}
		}

		/// <summary>
		/// Binds enable controls to Modbus Threshold Configuration.
		/// </summary>
		/// <param name="config">Configuration.</param>
		/// <param name="index">Index.</param>
		private void BindEnableControls(ref ModBusComponent.Configuration.ThresholdEntryConfig config, uint index)
		{
			uint i = 0;
			foreach (var control in m_EnableControls)
			{
				// Row i maps to config entry index + i, so config must hold at least index + 10
				// entries. For example, index 10 covers entries 10 to 19.
				control.Checked = config[index + i].Enabled;
				// OnPropertyChanged writes each edit into the config entry at once rather than on
				// validation.
				control.DataBindings.Add(nameof(CheckBox.Checked), config[index + i], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
				i++;
			}
		}

		/// <summary>
		/// Binds address controls to Modbus Threshold Configuration.
		/// </summary>
		/// <param name="config">Configuration.</param>
		/// <param name="index">Index.</param>
		private void BindAddressControls(ref ModBusComponent.Configuration.ThresholdEntryConfig config, uint index)
		{
			uint i = 0;
			foreach (var control in m_AddressControls)
			{
				control.Enabled = config[index + i].Enabled;
				// Value throws if Address is outside the designer range of 0 to 99999.
				control.Value = config[index + i].Address;
				control.DataBindings.Add(nameof(NumericUpDown.Enabled), config[index + i], "Enabled", true, DataSourceUpdateMode.Never);
				control.DataBindings.Add(nameof(NumericUpDown.Value), config[index + i], "Address", true, DataSourceUpdateMode.OnPropertyChanged);
				i++;
			}
		}

		/// <summary>
		/// Binds response type controls to Modbus Threshold Configuration.
		/// </summary>
		/// <param name="config">Configuration.</param>
		/// <param name="index">Index.</param>
		private void BindReadTypeControls(ref ModBusComponent.Configuration.ThresholdEntryConfig config, uint index)
		{
			uint i = 0;
			foreach (var control in m_ReadTypeControls)
			{
				control.Enabled = config[index + i].Enabled;
				control.SelectedItem = config[index + i].ReadTypeAsString;
				control.DataBindings.Add(nameof(ComboBox.Enabled), config[index + i], "Enabled", true, DataSourceUpdateMode.Never);
				control.DataBindings.Add(nameof(ComboBox.SelectedItem), config[index + i], "ReadTypeAsString", true, DataSourceUpdateMode.OnPropertyChanged);
				i++;
			}
		}

		/// <summary>
		/// Binds output controls to Modbus Threshold Coinfiguration.
		/// </summary>
		/// <param name="config">Configuration.</param>
		/// <param name="index">Index.</param>
		private void BindOuputTextControls(ref ModBusComponent.Configuration.ThresholdEntryConfig config, uint index)
		{
			uint i = 0;
			foreach (var control in m_OutputTextControls)
			{
				control.Enabled = config[index + i].Enabled;
				control.Text = config[index + i].Output;
				control.DataBindings.Add(nameof(Control.Enabled), config[index + i], "Enabled", true, DataSourceUpdateMode.Never);
				// The data member name comes from m_DefaultOutputColumTitle, whose text "Output"
				// matches the Output property read above. Changing that title text also changes
				// which property is bound.
				control.DataBindings.Add(nameof(Control.Text), config[index + i], m_DefaultOutputColumTitle, true, DataSourceUpdateMode.OnPropertyChanged);
				i++;
			}
		}

		/// <summary>
		/// Bind threshold controls to Modbus Threshold Configuration.
		/// </summary>
		/// <param name="config">Configuration.</param>
		/// <param name="index">Index.</param>
		private void BindThresholdControls(ref ModBusComponent.Configuration.ThresholdEntryConfig config, uint index)
		{
			uint i = 0;
			foreach (var control in m_ThresholdControls)
			{
				control.Enabled = config[index + i].Enabled;
				// These controls keep the NumericUpDown default range of 0 to 100, and a Threshold
				// outside it throws here.
				control.Value = config[index + i].Threshold;
				control.DataBindings.Add(nameof(NumericUpDown.Enabled), config[index + i], "Enabled", true, DataSourceUpdateMode.Never);
				control.DataBindings.Add(nameof(NumericUpDown.Value), config[index + i], "Threshold", true, DataSourceUpdateMode.OnPropertyChanged);
				i++;
			}
		}

		/// <summary>
		/// Bind controls to Modbus Threshold Configuration items.
		/// </summary>
		/// <param name="config">Configuration.</param>
		/// <param name="index">Index.</param>
		public void Bind(ref ModBusComponent.Configuration.ThresholdEntryConfig config, uint index)
		{
			// Change events are muted while bindings are rebuilt, because the assignments and
			// DataBindings.Add calls below fire CheckedChanged, ValueChanged and TextChanged on
			// every row. The flag starts false, so nothing is raised before the first Bind.
			m_SettingsChangeEventEnabledFlag = false;

			// WinForms throws if a second binding is added for the same control property, so the
			// old bindings must be removed before any rebind.
			ClearBindings();

			SetupLabels();

			BindEnableControls(ref config, index);
			BindAddressControls(ref config, index);
			// Read-type combos are bound only when DisplayReadType is set at Bind time. Turning it
			// on later shows them unbound until the next Bind.
			if (m_DisplayReadType)
			{
				BindReadTypeControls(ref config, index);
			}
			BindOuputTextControls(ref config, index);
			BindThresholdControls(ref config, index);

			// From here on, every edit is reported, including ones pushed through the bindings.
			m_SettingsChangeEventEnabledFlag = true;
		}

		/// <summary>
		/// Settings changed event interface.
		/// </summary>
		public event System.EventHandler SettingsChanged
		{
			add => m_SettingsChanged += value;
			remove => m_SettingsChanged -= value;
		}

		/// <summary>
		/// On settings changed event handler.
		/// </summary>
		public void OnSettingsChanged()
		{
			if (m_SettingsChangeEventEnabledFlag)
			{
				// Raised only outside Bind, so subscribers see user edits and not the initial
				// load.
				m_SettingsChanged?.Invoke(this, new EventArgs());
			}
		}

		/// <summary>
		/// Hook up control change events to OnSettingsChanged() event.
		/// </summary>
		private void PredatorTextBox_PropertyChanged(object sender, PropertyChangedEventArgs e)
		{
			OnSettingsChanged();
		}

		/// <summary>
		/// Hook up text control change events to OnSettingsChanged() event.
		/// </summary>
		private void Any_TextChanged(object sender, System.EventArgs e)
		{
			OnSettingsChanged();
		}

		/// <summary>
		/// Hook up value control change events to OnSettingsChanged() event.
		/// </summary>
		private void Any_ValueChanged(object sender, System.EventArgs e)
		{
			OnSettingsChanged();
		}
	}
}
