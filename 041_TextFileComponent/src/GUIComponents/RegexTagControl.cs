/*
 * Edits a window of ten consecutive entries of a RegexConfig, shown as table rows that each hold
 * an enable check box, a regex box, an output template box and a test button. Bind must run before
 * the rows mean anything: it drops old bindings, stores the config and start index, copies each
 * entry's Enabled, Regex and Output into the controls, and binds them so edits flow back into the
 * entries. The Enabled state of the editors and buttons flows only from entry to control. Edits
 * reach subscribers through OnSettingsChanged, which stays silent while Bind is running and before
 * the first Bind. A test button opens RegexTestForm on its row's pattern, template and the entry's
 * stored sample, and writes the results back on OK. Row captions come from RowLabels, or default
 * to the tag title plus the row number, and are set when the control loads.
 */
using System;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using Predator.CNCService.Plugins.Standard_GUI;
using TextFileComponent.Configuration;

namespace TextFileComponent.GUIComponents
{
    public partial class RegexTagControl : UserControl
    {
        /// <summary>
        /// Content serialization makes the designer write out the collection's strings instead of
        /// replacing the collection, and the editor attribute gives the property grid a string list
        /// editor. The labels are read only once, by SetupLabels at Load.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Editor("System.Windows.Forms.Design.StringCollectionEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))]
        public StringCollection RowLabels
        {
            get { return m_RowLabels; }
            set { m_RowLabels = value; }
        }
        /// <summary>
        /// Captions for the ten rows in order; rows beyond the collection's count fall back to the
        /// default caption in SetupLabels.
        /// </summary>
        private StringCollection m_RowLabels = new StringCollection();
        /// <summary>
        /// Prefix for default row captions; row four without a label shows "Regex 4".
        /// </summary>
        private string m_TagTitle = "Regex";
        /// <summary>
        /// Also used as the name of the entry property that BindRegexEntries binds the regex boxes
        /// to, so changing this value changes which property those boxes edit.
        /// </summary>
        private const string m_DefaultTagTitle = "Regex";

        /// <summary>
        /// Shared by every test button. The row is found from the sender's position in the table,
        /// not from which field fired, so one handler serves all ten rows.
        /// </summary>
        private void BrowseItemButton_Click(object sender, EventArgs e)
        {
            Control control = sender as Control;
            if (control == null)
                return;

            // Before Bind has stored a configuration there is no entry to map a row to, so the
            // click is ignored.
            if (m_Configuration == null)
                return;

            int row = TagTableLayoutPanel.GetRow(control);
            // Item rows start at table row 2, because row 0 is a fixed 20-pixel spacer and row 1
            // holds the column headers. So the entry index is the window start plus the row minus
            // 2. With m_Index 10 and the button in table row 5, selectIndex is 10 + 5 - 2 = 13,
            // the fourth entry shown.
            uint selectIndex = m_Index + (uint)row - 2;

            // Column 1 of the same row holds the regex box and column 2 the output box, as placed
            // in InitializeComponent.
            Control regexControl = TagTableLayoutPanel.GetControlFromPosition(1, row);
            string regex = regexControl.Text;

            Control outputControl = TagTableLayoutPanel.GetControlFromPosition(2, row);
            string output = outputControl.Text;

            // The form starts from the pattern and template currently in the boxes and from the
            // entry's stored sample, which has no control of its own.
            RegexTestForm form = new RegexTestForm();
            form.Pattern = regex;
            form.Template = output;
            form.Sample = m_Configuration[selectIndex].Sample;

            // On OK the boxes are updated, and their Text bindings carry the new values into the
            // entry. Sample has no bound control, so it is written into the entry directly. Cancel
            // changes nothing and raises no event.
            if (form.ShowDialog() == DialogResult.OK)
            {
                regexControl.Text = form.Pattern;
                outputControl.Text = form.Template;
                m_Configuration[selectIndex].Sample = form.Sample;
                OnSettingsChanged();
            }
        }

        /// <summary>
        /// Gates OnSettingsChanged. It is false until the first Bind completes, and Bind turns it
        /// off again each time so that values pushed into controls while binding are not reported
        /// as user edits.
        /// </summary>
        bool m_SettingsChangeEventEnabledFlag = false;

        /// <summary>
        /// Public face of the private m_SettingsChanged delegate; add and remove only forward the
        /// handler.
        /// </summary>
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
        private event EventHandler m_SettingsChanged;
        /// <summary>
        /// Raises SettingsChanged only when the gate is open and at least one handler is attached;
        /// the null check keeps a call with no subscribers from throwing.
        /// </summary>
        private void OnSettingsChanged()
        {
            if (m_SettingsChangeEventEnabledFlag && m_SettingsChanged != null)
                m_SettingsChanged(this, new EventArgs());
        }

        /// <summary>
        /// Entry collection from the last Bind; null until then, which BrowseItemButton_Click
        /// checks before indexing it.
        /// </summary>
        RegexConfig m_Configuration = null;
        /// <summary>
        /// Only builds the controls; rows show designer defaults and nothing is bound until Bind is
        /// called.
        /// </summary>
        public RegexTagControl()
        {
            InitializeComponent();
        }
        // Only bind if you are sure an bindable object won't get assigned more than once
        // or unnecessary bind/unbind operations will occur causing horrid performance issues. 
        private void ClearBindings()
        {
            // Every control that Bind binds is cleared here, including the buttons whose Enabled
            // is bound. Adding a second binding for the same property of a control throws, so
            // rebinding to another config or index must start from empty collections.
            ItemEnableCheckBox1.DataBindings.Clear();
            ItemEnableCheckBox2.DataBindings.Clear();
            ItemEnableCheckBox3.DataBindings.Clear();
            ItemEnableCheckBox4.DataBindings.Clear();
            ItemEnableCheckBox5.DataBindings.Clear();
            ItemEnableCheckBox6.DataBindings.Clear();
            ItemEnableCheckBox7.DataBindings.Clear();
            ItemEnableCheckBox8.DataBindings.Clear();
            ItemEnableCheckBox9.DataBindings.Clear();
            ItemEnableCheckBox10.DataBindings.Clear();
            RegexTextBox1.DataBindings.Clear();
            RegexTextBox2.DataBindings.Clear();
            RegexTextBox3.DataBindings.Clear();
            RegexTextBox4.DataBindings.Clear();
            RegexTextBox5.DataBindings.Clear();
            RegexTextBox6.DataBindings.Clear();
            RegexTextBox7.DataBindings.Clear();
            RegexTextBox8.DataBindings.Clear();
            RegexTextBox9.DataBindings.Clear();
            RegexTextBox10.DataBindings.Clear();
            OutputTextBox1.DataBindings.Clear();
            OutputTextBox2.DataBindings.Clear();
            OutputTextBox3.DataBindings.Clear();
            OutputTextBox4.DataBindings.Clear();
            OutputTextBox5.DataBindings.Clear();
            OutputTextBox6.DataBindings.Clear();
            OutputTextBox7.DataBindings.Clear();
            OutputTextBox8.DataBindings.Clear();
            OutputTextBox9.DataBindings.Clear();
            OutputTextBox10.DataBindings.Clear();
            RegexTestButton1.DataBindings.Clear();
            RegexTestButton2.DataBindings.Clear();
            RegexTestButton3.DataBindings.Clear();
            RegexTestButton4.DataBindings.Clear();
            RegexTestButton5.DataBindings.Clear();
            RegexTestButton6.DataBindings.Clear();
            RegexTestButton7.DataBindings.Clear();
            RegexTestButton8.DataBindings.Clear();
            RegexTestButton9.DataBindings.Clear();
            RegexTestButton10.DataBindings.Clear();
        }
        /// <summary>
        /// Shows entries index through index + 9 of config and reads the indexer for all ten, so
        /// config must hold that many entries from index on. The order matters: the gate closes
        /// before anything changes and reopens only after every Enabled binding has been made
        /// one-way.
        /// </summary>
        public void Bind(ref RegexConfig config, UInt32 index)
        {
            m_SettingsChangeEventEnabledFlag = false;
            ClearBindings();
            // Both fields are kept for BrowseItemButton_Click, which maps a clicked row back to
            // its entry through them.
            m_Configuration = config;
            m_Index = index;
            BindEnabledCheckbox(ref config, index);
            BindRegexEntries(ref config, index);
            BindOutputEntries(ref config, index);
            BindBrowseEntries(ref config, index);
            // The editors' Enabled only follows the entry: under Mono the regex test dialog disables
            // the window, and a two-way binding would write that False back to the entry.
            foreach (Control control in TagTableLayoutPanel.Controls)
                foreach (Binding binding in control.DataBindings)
                    if (binding.PropertyName == "Enabled")
                        binding.DataSourceUpdateMode = DataSourceUpdateMode.Never;
            // Reopened last, so only changes made after binding raise SettingsChanged.
            m_SettingsChangeEventEnabledFlag = true;
        }
        /// <summary>
        /// Row n's check box shows and edits Enabled of entry index + n - 1.
        /// </summary>
        private void BindEnabledCheckbox(ref RegexConfig config, UInt32 index)
        {
            // Values are copied in before the bindings exist; the bindings added below then keep
            // control and entry in step.
            ItemEnableCheckBox1.Checked = config[index].Enabled;
            ItemEnableCheckBox2.Checked = config[index + 1].Enabled;
            ItemEnableCheckBox3.Checked = config[index + 2].Enabled;
            ItemEnableCheckBox4.Checked = config[index + 3].Enabled;
            ItemEnableCheckBox5.Checked = config[index + 4].Enabled;
            ItemEnableCheckBox6.Checked = config[index + 5].Enabled;
            ItemEnableCheckBox7.Checked = config[index + 6].Enabled;
            ItemEnableCheckBox8.Checked = config[index + 7].Enabled;
            ItemEnableCheckBox9.Checked = config[index + 8].Enabled;
            ItemEnableCheckBox10.Checked = config[index + 9].Enabled;

            // Passing true turns on formatting, and OnPropertyChanged writes each toggle into the
            // entry at once instead of waiting for validation. The other controls of the row
            // follow through their own Enabled bindings when the entry reports the change.
            const string kCheckBoxDataPropertyName = "Checked";
            const string kConfigEnablePropertyName = "Enabled";

            ItemEnableCheckBox1.DataBindings.Add(kCheckBoxDataPropertyName, config[index], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            ItemEnableCheckBox2.DataBindings.Add(kCheckBoxDataPropertyName, config[index + 1], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            ItemEnableCheckBox3.DataBindings.Add(kCheckBoxDataPropertyName, config[index + 2], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            ItemEnableCheckBox4.DataBindings.Add(kCheckBoxDataPropertyName, config[index + 3], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            ItemEnableCheckBox5.DataBindings.Add(kCheckBoxDataPropertyName, config[index + 4], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            ItemEnableCheckBox6.DataBindings.Add(kCheckBoxDataPropertyName, config[index + 5], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            ItemEnableCheckBox7.DataBindings.Add(kCheckBoxDataPropertyName, config[index + 6], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            ItemEnableCheckBox8.DataBindings.Add(kCheckBoxDataPropertyName, config[index + 7], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            ItemEnableCheckBox9.DataBindings.Add(kCheckBoxDataPropertyName, config[index + 8], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            ItemEnableCheckBox10.DataBindings.Add(kCheckBoxDataPropertyName, config[index + 9], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
        }
        /// <summary>
        /// Binds each regex box's Text to the entry's Regex property and its Enabled to the entry's
        /// Enabled, for ten rows starting at index.
        /// </summary>
        private void BindRegexEntries(ref RegexConfig config, UInt32 index)
        {
            RegexTextBox1.Text = config[index].Regex;
            RegexTextBox2.Text = config[index + 1].Regex;
            RegexTextBox3.Text = config[index + 2].Regex;
            RegexTextBox4.Text = config[index + 3].Regex;
            RegexTextBox5.Text = config[index + 4].Regex;
            RegexTextBox6.Text = config[index + 5].Regex;
            RegexTextBox7.Text = config[index + 6].Regex;
            RegexTextBox8.Text = config[index + 7].Regex;
            RegexTextBox9.Text = config[index + 8].Regex;
            RegexTextBox10.Text = config[index + 9].Regex;

            // Boxes of disabled entries start greyed out even before their Enabled bindings are
            // added.
            RegexTextBox1.Enabled = config[index].Enabled;
            RegexTextBox2.Enabled = config[index + 1].Enabled;
            RegexTextBox3.Enabled = config[index + 2].Enabled;
            RegexTextBox4.Enabled = config[index + 3].Enabled;
            RegexTextBox5.Enabled = config[index + 4].Enabled;
            RegexTextBox6.Enabled = config[index + 5].Enabled;
            RegexTextBox7.Enabled = config[index + 6].Enabled;
            RegexTextBox8.Enabled = config[index + 7].Enabled;
            RegexTextBox9.Enabled = config[index + 8].Enabled;
            RegexTextBox10.Enabled = config[index + 9].Enabled;

            const string kTextBoxDataPropertyName = "Text";
            // Resolves to "Regex" through m_DefaultTagTitle, the name of the entry property these
            // boxes edit.
            const string kConfigRegexPropertyName = m_DefaultTagTitle;
            const string kConfigEnablePropertyName = "Enabled";
            
            RegexTextBox1.DataBindings.Add(kTextBoxDataPropertyName, config[index], kConfigRegexPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox2.DataBindings.Add(kTextBoxDataPropertyName, config[index + 1], kConfigRegexPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox3.DataBindings.Add(kTextBoxDataPropertyName, config[index + 2], kConfigRegexPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox4.DataBindings.Add(kTextBoxDataPropertyName, config[index + 3], kConfigRegexPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox5.DataBindings.Add(kTextBoxDataPropertyName, config[index + 4], kConfigRegexPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox6.DataBindings.Add(kTextBoxDataPropertyName, config[index + 5], kConfigRegexPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox7.DataBindings.Add(kTextBoxDataPropertyName, config[index + 6], kConfigRegexPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox8.DataBindings.Add(kTextBoxDataPropertyName, config[index + 7], kConfigRegexPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox9.DataBindings.Add(kTextBoxDataPropertyName, config[index + 8], kConfigRegexPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox10.DataBindings.Add(kTextBoxDataPropertyName, config[index + 9], kConfigRegexPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            // These Enabled bindings are created two-way here; Bind later switches them to never
            // write back to the entry.
            RegexTextBox1.DataBindings.Add(kConfigEnablePropertyName, config[index], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox2.DataBindings.Add(kConfigEnablePropertyName, config[index + 1], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox3.DataBindings.Add(kConfigEnablePropertyName, config[index + 2], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox4.DataBindings.Add(kConfigEnablePropertyName, config[index + 3], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox5.DataBindings.Add(kConfigEnablePropertyName, config[index + 4], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox6.DataBindings.Add(kConfigEnablePropertyName, config[index + 5], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox7.DataBindings.Add(kConfigEnablePropertyName, config[index + 6], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox8.DataBindings.Add(kConfigEnablePropertyName, config[index + 7], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox9.DataBindings.Add(kConfigEnablePropertyName, config[index + 8], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTextBox10.DataBindings.Add(kConfigEnablePropertyName, config[index + 9], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);

        }
        /// <summary>
        /// Same pattern as BindRegexEntries, applied to the output template boxes and the entry's
        /// Output property.
        /// </summary>
        private void BindOutputEntries(ref RegexConfig config, UInt32 index)
        {
            OutputTextBox1.Text = config[index].Output;
            OutputTextBox2.Text = config[index + 1].Output;
            OutputTextBox3.Text = config[index + 2].Output;
            OutputTextBox4.Text = config[index + 3].Output;
            OutputTextBox5.Text = config[index + 4].Output;
            OutputTextBox6.Text = config[index + 5].Output;
            OutputTextBox7.Text = config[index + 6].Output;
            OutputTextBox8.Text = config[index + 7].Output;
            OutputTextBox9.Text = config[index + 8].Output;
            OutputTextBox10.Text = config[index + 9].Output;

            OutputTextBox1.Enabled = config[index].Enabled;
            OutputTextBox2.Enabled = config[index + 1].Enabled;
            OutputTextBox3.Enabled = config[index + 2].Enabled;
            OutputTextBox4.Enabled = config[index + 3].Enabled;
            OutputTextBox5.Enabled = config[index + 4].Enabled;
            OutputTextBox6.Enabled = config[index + 5].Enabled;
            OutputTextBox7.Enabled = config[index + 6].Enabled;
            OutputTextBox8.Enabled = config[index + 7].Enabled;
            OutputTextBox9.Enabled = config[index + 8].Enabled;
            OutputTextBox10.Enabled = config[index + 9].Enabled;

            const string kTextBoxDataPropertyName = "Text";
            const string kConfigOutputPropertyName = "Output";
            const string kConfigEnablePropertyName = "Enabled";
            OutputTextBox1.DataBindings.Add(kTextBoxDataPropertyName, config[index], kConfigOutputPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox2.DataBindings.Add(kTextBoxDataPropertyName, config[index + 1], kConfigOutputPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox3.DataBindings.Add(kTextBoxDataPropertyName, config[index + 2], kConfigOutputPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox4.DataBindings.Add(kTextBoxDataPropertyName, config[index + 3], kConfigOutputPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox5.DataBindings.Add(kTextBoxDataPropertyName, config[index + 4], kConfigOutputPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox6.DataBindings.Add(kTextBoxDataPropertyName, config[index + 5], kConfigOutputPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox7.DataBindings.Add(kTextBoxDataPropertyName, config[index + 6], kConfigOutputPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox8.DataBindings.Add(kTextBoxDataPropertyName, config[index + 7], kConfigOutputPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox9.DataBindings.Add(kTextBoxDataPropertyName, config[index + 8], kConfigOutputPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox10.DataBindings.Add(kTextBoxDataPropertyName, config[index + 9], kConfigOutputPropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox1.DataBindings.Add(kConfigEnablePropertyName, config[index], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox2.DataBindings.Add(kConfigEnablePropertyName, config[index + 1], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox3.DataBindings.Add(kConfigEnablePropertyName, config[index + 2], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox4.DataBindings.Add(kConfigEnablePropertyName, config[index + 3], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox5.DataBindings.Add(kConfigEnablePropertyName, config[index + 4], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox6.DataBindings.Add(kConfigEnablePropertyName, config[index + 5], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox7.DataBindings.Add(kConfigEnablePropertyName, config[index + 6], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox8.DataBindings.Add(kConfigEnablePropertyName, config[index + 7], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox9.DataBindings.Add(kConfigEnablePropertyName, config[index + 8], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            OutputTextBox10.DataBindings.Add(kConfigEnablePropertyName, config[index + 9], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
        }
        /// <summary>
        /// Test buttons bind only Enabled, so a disabled entry cannot be tested; Bind also makes
        /// this binding one-way.
        /// </summary>
        private void BindBrowseEntries(ref RegexConfig config, UInt32 index)
        {
            RegexTestButton1.Enabled = config[index].Enabled;
            RegexTestButton2.Enabled = config[index + 1].Enabled;
            RegexTestButton3.Enabled = config[index + 2].Enabled;
            RegexTestButton4.Enabled = config[index + 3].Enabled;
            RegexTestButton5.Enabled = config[index + 4].Enabled;
            RegexTestButton6.Enabled = config[index + 5].Enabled;
            RegexTestButton7.Enabled = config[index + 6].Enabled;
            RegexTestButton8.Enabled = config[index + 7].Enabled;
            RegexTestButton9.Enabled = config[index + 8].Enabled;
            RegexTestButton10.Enabled = config[index + 9].Enabled;


            const string kConfigEnablePropertyName = "Enabled";
            RegexTestButton1.DataBindings.Add(kConfigEnablePropertyName, config[index], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton2.DataBindings.Add(kConfigEnablePropertyName, config[index + 1], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton3.DataBindings.Add(kConfigEnablePropertyName, config[index + 2], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton4.DataBindings.Add(kConfigEnablePropertyName, config[index + 3], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton5.DataBindings.Add(kConfigEnablePropertyName, config[index + 4], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton6.DataBindings.Add(kConfigEnablePropertyName, config[index + 5], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton7.DataBindings.Add(kConfigEnablePropertyName, config[index + 6], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton8.DataBindings.Add(kConfigEnablePropertyName, config[index + 7], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton9.DataBindings.Add(kConfigEnablePropertyName, config[index + 8], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton10.DataBindings.Add(kConfigEnablePropertyName, config[index + 9], kConfigEnablePropertyName, true, DataSourceUpdateMode.OnPropertyChanged);
        }
        /// <summary>
        /// Wired in the designer to PropertyChanged of all twenty text boxes, so every property
        /// change they report becomes a SettingsChanged, subject to the gate.
        /// </summary>
        void AnyControl_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            OnSettingsChanged();
        }
        /// <summary>
        /// Sends a checked change through the same gated path as the text boxes.
        /// </summary>
        void AnyControl_CheckedChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }
        /// <summary>
        /// Entry index shown in the first item row; BrowseItemButton_Click adds the row offset to
        /// it.
        /// </summary>
        private UInt32 m_Index = 0;

        /// <summary>
        /// Captions are set at Load rather than in the constructor, so RowLabels entries assigned
        /// to the control after construction are already in place.
        /// </summary>
        private void RegexTagControl_Load(object sender, EventArgs e)
        {
            SetupLabels();
        }

        /// <summary>
        /// Row n uses RowLabels[n - 1] when the collection has at least n entries, and otherwise
        /// the title plus the number. With three labels, rows 1 to 3 show them and row 4 shows
        /// "Regex 4". These texts replace the "Item n" captions set in the designer.
        /// </summary>
        private void SetupLabels()
        {
            ItemEnableCheckBox1.Text = m_RowLabels.Count >= 1 ? m_RowLabels[0] : m_TagTitle + " 1";
            ItemEnableCheckBox2.Text = m_RowLabels.Count >= 2 ? m_RowLabels[1] : m_TagTitle + " 2";
            ItemEnableCheckBox3.Text = m_RowLabels.Count >= 3 ? m_RowLabels[2] : m_TagTitle + " 3";
            ItemEnableCheckBox4.Text = m_RowLabels.Count >= 4 ? m_RowLabels[3] : m_TagTitle + " 4";
            ItemEnableCheckBox5.Text = m_RowLabels.Count >= 5 ? m_RowLabels[4] : m_TagTitle + " 5";
            ItemEnableCheckBox6.Text = m_RowLabels.Count >= 6 ? m_RowLabels[5] : m_TagTitle + " 6";
            ItemEnableCheckBox7.Text = m_RowLabels.Count >= 7 ? m_RowLabels[6] : m_TagTitle + " 7";
            ItemEnableCheckBox8.Text = m_RowLabels.Count >= 8 ? m_RowLabels[7] : m_TagTitle + " 8";
            ItemEnableCheckBox9.Text = m_RowLabels.Count >= 9 ? m_RowLabels[8] : m_TagTitle + " 9";
            ItemEnableCheckBox10.Text = m_RowLabels.Count >= 10 ? m_RowLabels[9] : m_TagTitle + " 10";
        }
    }
}
