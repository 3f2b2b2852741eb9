/*
 * Shows ten rows of register settings and binds each row to one entry of an EntryConfig. Each row
 * has an enable checkbox, an address spinner, an optional read-type dropdown and two text boxes.
 * The constructor creates the designer controls and gathers them into parallel per-column lists,
 * where list position k is row k. Bind then clears old bindings, relabels the rows and binds row k
 * to config[index + k]. Every edit in any control goes through OnSettingsChanged, which raises
 * SettingsChanged only after a Bind has finished, so values written while binding never reach
 * subscribers.
 */
using ModBusComponent.Configuration;
using Predator.GUI;
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Drawing.Design;
using System.Windows.Forms;
using System.ComponentModel;

namespace ModBusComponent.GUIComponents
{
    public partial class ModBusRegisterControl : UserControl
    {

        #region Fields

        private const string m_DefaultStartColumTitle = "Start";
        private const string m_DefaultEndColumTitle = "End";
        private const bool m_DefaultDisplayReadType = false;

        /// <summary>
        /// Starts false and is cleared again at the start of each Bind, so control changes made
        /// while an entry is being loaded do not raise SettingsChanged.
        /// </summary>
        private bool m_SettingsChangeEventEnabledFlag;
        private bool m_DisplayReadType = false;

        /// <summary>
        /// Each list holds one control per row in row order, index 0 being the first row; the Bind
        /// methods rely on this order to pair list position k with config[index + k].
        /// </summary>
        private List<CheckBox> m_EnableControls;
        private List<NumericUpDown> m_AddressControls;
        private List<ComboBox> m_ReadTypeControls;
        private List<HighlightTextBox> m_HighTextControls;
        private List<HighlightTextBox> m_LowTextControls;
        /// <summary>
        /// Holds the five column lists together so ClearBindings can reset every control in one
        /// pass.
        /// </summary>
        private List<Control> m_AllControls;
        
        #endregion Fields

        #region Properties

        /// <summary>
        /// Custom row captions edited in the designer's string collection editor; SetupLabels uses
        /// entry k for row k and falls back to m_DefaultRowLabels for rows past its count.
        /// </summary>
        [Editor("System.Windows.Forms.Design.StringCollectionEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(UITypeEditor))]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Category("Predator Elements")]
        public StringCollection RowLabels
        {
            get { return m_RowLabels; }
            set { m_RowLabels = value; }
        }
        private StringCollection m_RowLabels = new StringCollection();

        /// <summary>
        /// Fallback captions, one per row; SetupLabels indexes this list by row, so it must keep at
        /// least as many entries as m_EnableControls.
        /// </summary>
        private static readonly List<string> m_DefaultRowLabels = new List<string>()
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
            "10th Register",
        };

        [DefaultValue(m_DefaultStartColumTitle)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        [Category("Predator Elements")]
        public string StartColumnTitle
        {
            get { return m_StartColumnTitle; }
            // Writes through to the header label as well as the backing field, so the reassignment
            // in SetupLabels also refreshes the visible text.
            set { StartTitleLabel.Text = m_StartColumnTitle = value; }
        }
        private string m_StartColumnTitle = m_DefaultStartColumTitle;

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        [DefaultValue(m_DefaultEndColumTitle)]
        [Category("Predator Elements")]
        public string EndColumnTitle
        {
            get { return m_EndColumnTitle; }
            set { EndTitleLabel.Text = m_EndColumnTitle = value; }
        }
        private string m_EndColumnTitle = m_DefaultEndColumTitle;

        [Category("Predator Elements")]
        [DefaultValue(m_DefaultDisplayReadType)]
        public bool DisplayReadType
        {
            get { return m_DisplayReadType; }
            // Shows or hides the read-type column at once; Bind checks the stored flag to decide
            // whether to bind the dropdowns.
            set { m_DisplayReadType = value; SetDisplayReadTypeItems(m_DisplayReadType); }
        }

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
            // When hidden, column 2 becomes auto-sized with zero width so the other columns take
            // its space; when shown, it gets a fixed width of 84.
            ModBusTableLayoutPanel.ColumnStyles[2].SizeType = enabled ? SizeType.Absolute : SizeType.AutoSize;
            ModBusTableLayoutPanel.ColumnStyles[2].Width = enabled ? 84 : 0;
        }

        /// <summary>
        /// The custom accessors forward to the private event, so subscribers are notified only
        /// through OnSettingsChanged and its enable flag.
        /// </summary>
        [Category("Predator Elements")]
        public event EventHandler SettingsChanged
        {
            add { m_SettingsChanged += value; }
            remove { m_SettingsChanged -= value; }
        }
        private event EventHandler m_SettingsChanged;

        #endregion Properties

        #region Public Methods

        public ModBusRegisterControl()
        {
            // InitializeComponent must run first because the label assignments and the lists built
            // below refer to the controls it creates.
            InitializeComponent();

            StartTitleLabel.Text = m_StartColumnTitle;
            EndTitleLabel.Text = m_EndColumnTitle;
            
            LoadControlCollections();
        }//ModBusRegisterControl

        public void OnSettingsChanged()
        {
            // Example: while Bind sets a checkbox, CheckedChanged calls this method with the flag
            // false, so nothing fires; after Bind returns, a user click raises SettingsChanged.
            if (m_SettingsChangeEventEnabledFlag && m_SettingsChanged != null)
                m_SettingsChanged(this, new EventArgs());
        }//OnSettingsChanged
        
        public void Bind(ref EntryConfig config, uint index)
        {
            //Disable event generation while populating controls
            m_SettingsChangeEventEnabledFlag = false;

            // Clearing first lets Bind be called again for another entry, since adding a second
            // binding to the same control property would throw.
            ClearBindings();

            SetupLabels();

            // Row k of every column reads config[index + k], so config must supply entries index
            // through index + 9.
            BindEnableControls(ref config, index);
            BindAddressControls(ref config, index);
            // When the column is hidden, the dropdowns stay unbound but were still cleared above.
            if (m_DisplayReadType)
                BindReadTypeControls(ref config, index);
            BindHighTextControls(ref config, index);
            BindLowTextControls(ref config, index);

            //Enable event generation after populating controls
            m_SettingsChangeEventEnabledFlag = true;
        }//Bind

        #endregion Public Methods

        #region Private Methods

        private void SetupLabels()
        {
            int counter = 0;

            foreach (var control in m_EnableControls)
            {
                // Example: with three RowLabels, rows 1 to 3 show those strings and row 4 shows
                // "4th Register".
                control.Text = m_RowLabels.Count >= counter + 1 ? m_RowLabels[counter] : m_DefaultRowLabels[counter];
                ++counter;
            }

            // Null, empty or whitespace titles fall back to the defaults; assigning through the
            // properties also updates the header labels.
            StartColumnTitle = string.IsNullOrWhiteSpace(StartColumnTitle) ? m_DefaultStartColumTitle : StartColumnTitle;
            EndColumnTitle = string.IsNullOrWhiteSpace(EndColumnTitle) ? m_DefaultEndColumTitle : EndColumnTitle;
        }//SetupLabels

        private void LoadControlCollections()
        {
            m_EnableControls = new List<CheckBox>
            {
                EnableCheckBox1,
                EnableCheckBox2,
                EnableCheckBox3,
                EnableCheckBox4,
                EnableCheckBox5,
                EnableCheckBox6,
                EnableCheckBox7,
                EnableCheckBox8,
                EnableCheckBox9,
                EnableCheckBox10,
            };

            m_AddressControls = new List<NumericUpDown>
            {
                AddressNumericUpDown1,
                AddressNumericUpDown2,
                AddressNumericUpDown3,
                AddressNumericUpDown4,
                AddressNumericUpDown5,
                AddressNumericUpDown6,
                AddressNumericUpDown7,
                AddressNumericUpDown8,
                AddressNumericUpDown9,
                AddressNumericUpDown10,
            };

            m_ReadTypeControls = new List<ComboBox>
            {
                ReadTypeComboBox1,
                ReadTypeComboBox2,
                ReadTypeComboBox3,
                ReadTypeComboBox4,
                ReadTypeComboBox5,
                ReadTypeComboBox6,
                ReadTypeComboBox7,
                ReadTypeComboBox8,
                ReadTypeComboBox9,
                ReadTypeComboBox10,
            };

            m_HighTextControls = new List<HighlightTextBox>
            {
                HighTextBox1,
                HighTextBox2,
                HighTextBox3,
                HighTextBox4,
                HighTextBox5,
                HighTextBox6,
                HighTextBox7,
                HighTextBox8,
                HighTextBox9,
                HighTextBox10,
            };

            m_LowTextControls = new List<HighlightTextBox>
            {
                LowTextBox1,
                LowTextBox2,
                LowTextBox3,
                LowTextBox4,
                LowTextBox5,
                LowTextBox6,
                LowTextBox7,
                LowTextBox8,
                LowTextBox9,
                LowTextBox10,
            };

            m_AllControls = new List<Control>();
            //Add all controls to a second list for bulk operations
            m_AllControls.AddRange(m_EnableControls);
            m_AllControls.AddRange(m_AddressControls);
            m_AllControls.AddRange(m_ReadTypeControls);
            m_AllControls.AddRange(m_HighTextControls);
            m_AllControls.AddRange(m_LowTextControls);
        }//LoadControlCollections

        /// <summary>
        /// Runs at the start of every Bind and removes bindings from all five columns, including
        /// dropdowns that may not be bound again.
        /// </summary>
        private void ClearBindings()
        {
            foreach (var control in m_AllControls)
                control.DataBindings.Clear();
        }//ClearBindings

        private void BindEnableControls(ref EntryConfig config, uint index)
        {
            uint counter = 0;

            foreach (var control in m_EnableControls)
            {
                control.Checked = config[index + counter].Enabled;
                // Checked is bound two-way with OnPropertyChanged, so ticking the box writes
                // Enabled back to the entry as soon as it changes.
                control.DataBindings.Add("Checked", config[index + counter], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
                ++counter;
            }
        }//BindEnableControls

        private void BindAddressControls(ref EntryConfig config, uint index)
        {
            uint counter = 0;
            foreach (var control in m_AddressControls)
            {
                control.Enabled = config[index + counter].Enabled;
                // NumericUpDown rejects values outside Minimum and Maximum, here the default 0 up
                // to the designer's 99999, so an Address beyond that range throws.
                control.Value = config[index + counter].Address;
                // DataSourceUpdateMode.Never makes the spinner follow the entry's Enabled flag
                // without ever writing it back; only Value pushes edits to the entry.
                control.DataBindings.Add("Enabled", config[index + counter], "Enabled", true, DataSourceUpdateMode.Never);
                control.DataBindings.Add("Value", config[index + counter], "Address", true, DataSourceUpdateMode.OnPropertyChanged);
                ++counter;
            }
        }//BindAddressControls

        private void BindReadTypeControls(ref EntryConfig config, uint index)
        {
            uint counter = 0;
            foreach (var control in m_ReadTypeControls)
            {
                control.Enabled = config[index + counter].Enabled;
                // SelectedItem matches by item equality, so ReadTypeAsString must equal one of the
                // twelve designer strings for the dropdown to show a selection.
                control.SelectedItem = config[index + counter].ReadTypeAsString;
                control.DataBindings.Add("Enabled", config[index + counter], "Enabled", true, DataSourceUpdateMode.Never);
                control.DataBindings.Add("SelectedItem", config[index + counter], "ReadTypeAsString", true, DataSourceUpdateMode.OnPropertyChanged);
                ++counter;
            }
        }//BindReadTypeControls

        private void BindHighTextControls(ref EntryConfig config, uint index)
        {
            uint counter = 0;
            foreach (var control in m_HighTextControls)
            {
                control.Enabled = config[index + counter].Enabled;
                control.Text = config[index + counter].Start;
                control.DataBindings.Add("Enabled", config[index + counter], "Enabled", true, DataSourceUpdateMode.Never);
                // The data member name comes from m_DefaultStartColumTitle, which binds Text to
                // the entry's Start property; renaming that constant changes which property is
                // bound.
                control.DataBindings.Add("Text", config[index + counter], m_DefaultStartColumTitle, true, DataSourceUpdateMode.OnPropertyChanged);
                ++counter;
            }
        }//BindHighTextControls

        private void BindLowTextControls(ref EntryConfig config, uint index)
        {
            uint counter = 0;
            foreach (var control in m_LowTextControls)
            {
                control.Enabled = config[index + counter].Enabled;
                control.Text = config[index + counter].Start;
                control.DataBindings.Add("Enabled", config[index + counter], "Enabled", true, DataSourceUpdateMode.Never);
                // m_DefaultEndColumTitle supplies the data member name here, binding Text to the
                // entry's End property, so that constant and the property name must stay in step.
                control.DataBindings.Add("Text", config[index + counter], m_DefaultEndColumTitle, true, DataSourceUpdateMode.OnPropertyChanged);
                ++counter;
            }
        }//BindLowTextControls

        /// <summary>
        /// The designer wires every editable control's change event to one of these three handlers,
        /// and all of them go through OnSettingsChanged so the enable flag applies everywhere.
        /// </summary>
        private void PredatorTextBox_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            OnSettingsChanged();
        }//PredatorTextBox_PropertyChanged

        /// <summary>
        /// Handles TextChanged from all twenty highlight text boxes, both start and end columns.
        /// </summary>
        private void Any_TextChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }//Any_TextChanged

        /// <summary>
        /// Shared by checkbox CheckedChanged, spinner ValueChanged and dropdown
        /// SelectedIndexChanged.
        /// </summary>
        private void Any_ValueChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }//Any_ValueChanged

        #endregion Private Methods

    }//ModBusRegisterControl
}//ModBusComponent.GUIComponents
