/*
 * Edits ten consecutive items of a RegexThresholdConfig, one table row each: an enable check box,
 * a regex pattern box, an output template box, a threshold box and a "..." button that opens
 * RegexTestForm. Bind stores the configuration and starting index, clears earlier bindings and
 * binds every editor in the row to item index, index + 1 and so on up to index + 9. Check boxes,
 * text boxes and threshold boxes then write back to their item as their values change; the Enabled
 * state of the other editors only follows the item's Enabled flag. The button handler works out
 * the item from the button's table row, lets the user edit the pattern, template and sample, and
 * raises SettingsChanged, which stays silent until a Bind call has finished. Row captions come
 * from RowLabels when the control loads.
 */
using System;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Windows.Forms;

//-----------------------------------------------------------------------
using Predator.CNCService.Plugins.Standard_GUI;
//-----------------------------------------------------------------------
using TextFileComponent.Configuration;
//-----------------------------------------------------------------------

namespace TextFileComponent.GUIComponents
    {
    public partial class RegexThresholdTagControl : UserControl
        {
        #region Public Property
        //-----------------------------------------------------------------------
        [
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
        Editor("System.Windows.Forms.Design.StringCollectionEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))
        ]
        public StringCollection RowLabels
            {
            // Returns the live collection, so entries added through the getter are seen by
            // SetupLabels without calling the setter.
            get { return m_RowLabels; }
            // The new collection is only read when SetupLabels runs on Load, so setting it after
            // the control has loaded leaves the captions unchanged.
            set { m_RowLabels = value; }
            }
        //-----------------------------------------------------------------------
        #endregion

        //-----------------------------------------------------------------------
        StringCollection m_RowLabels = new StringCollection();
        /// <summary>
        /// Used twice: as the prefix of default row captions and as the data member name in
        /// BindThresholdRegex, where it must match the item's Regex property; renaming this value
        /// would break that binding.
        /// </summary>
        private const string m_DefaultTagTitle = "Regex";
        /// <summary>
        /// Fallback prefix for captions: with no RowLabels row 4 reads "Regex 4".
        /// </summary>
        string m_TagTitle = m_DefaultTagTitle;

        //-----------------------------------------------------------------------

        #region Constructor

        public RegexThresholdTagControl()
            {
            // Builds the fifty row editors and the table; no configuration is attached until Bind
            // is called, so the browse buttons do nothing before that.
            InitializeComponent();
            }

        #endregion //Constructor
        
        //-----------------------------------------------------------------------

        #region Binding Methods

        private void ClearBinding()
            {
            // Removing every earlier binding lets Bind run again on another configuration or
            // index: WinForms rejects a second binding on a property that is already bound, and
            // stale bindings would keep writing to the old items.
            ThresholdItemEnableCheckBox1.DataBindings.Clear();
            ThresholdItemEnableCheckBox2.DataBindings.Clear();
            ThresholdItemEnableCheckBox3.DataBindings.Clear();
            ThresholdItemEnableCheckBox4.DataBindings.Clear();
            ThresholdItemEnableCheckBox5.DataBindings.Clear();
            ThresholdItemEnableCheckBox6.DataBindings.Clear();
            ThresholdItemEnableCheckBox7.DataBindings.Clear();
            ThresholdItemEnableCheckBox8.DataBindings.Clear();
            ThresholdItemEnableCheckBox9.DataBindings.Clear();
            ThresholdItemEnableCheckBox10.DataBindings.Clear();

            // Regex pattern boxes lose their Enabled and Text bindings here.
            ThresholdTagTextBox1.DataBindings.Clear();
            ThresholdTagTextBox2.DataBindings.Clear();
            ThresholdTagTextBox3.DataBindings.Clear();
            ThresholdTagTextBox4.DataBindings.Clear();
            ThresholdTagTextBox5.DataBindings.Clear();
            ThresholdTagTextBox6.DataBindings.Clear();
            ThresholdTagTextBox7.DataBindings.Clear();
            ThresholdTagTextBox8.DataBindings.Clear();
            ThresholdTagTextBox9.DataBindings.Clear();
            ThresholdTagTextBox10.DataBindings.Clear();

            // Output template boxes lose their Enabled and Text bindings.
            ThresholdOutputTextBox1.DataBindings.Clear();
            ThresholdOutputTextBox2.DataBindings.Clear();
            ThresholdOutputTextBox3.DataBindings.Clear();
            ThresholdOutputTextBox4.DataBindings.Clear();
            ThresholdOutputTextBox5.DataBindings.Clear();
            ThresholdOutputTextBox6.DataBindings.Clear();
            ThresholdOutputTextBox7.DataBindings.Clear();
            ThresholdOutputTextBox8.DataBindings.Clear();
            ThresholdOutputTextBox9.DataBindings.Clear();
            ThresholdOutputTextBox10.DataBindings.Clear();

            // Threshold boxes lose their Enabled and Value bindings.
            ThresholdNumericUpDown1.DataBindings.Clear();
            ThresholdNumericUpDown2.DataBindings.Clear();
            ThresholdNumericUpDown3.DataBindings.Clear();
            ThresholdNumericUpDown4.DataBindings.Clear();
            ThresholdNumericUpDown5.DataBindings.Clear();
            ThresholdNumericUpDown6.DataBindings.Clear();
            ThresholdNumericUpDown7.DataBindings.Clear();
            ThresholdNumericUpDown8.DataBindings.Clear();
            ThresholdNumericUpDown9.DataBindings.Clear();
            ThresholdNumericUpDown10.DataBindings.Clear();

            // Buttons only ever carry an Enabled binding.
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
        /// Attaches the control to items index through index + 9 of config; the configuration must
        /// hold at least index + 10 items, as each Bind helper reads config[index + 9].
        /// </summary>
        public void Bind
                (
                ref RegexThresholdConfig config,
                uint index
                )
            {
            // Keeps SettingsChanged quiet while the editors are refilled, so loading values is not
            // reported as a user edit.
            m_SettingsChangeEventEnabledFlag = false;
            // Must come before the Bind helpers, which add fresh bindings to the same properties.
            ClearBinding();
            // Kept for BrowseItemButton_Click, which reads and writes each item's Sample and does
            // nothing while this is null.
            m_Configuration = config;
            // Row 2 of the table maps to this index; the browse handler derives every other row's
            // item from it.
            m_Index = index;
            // Order among the four helpers does not matter for the data, because each touches a
            // different set of properties.
            BindThresholdEnable(ref config, index);
            BindThresholdRegex(ref config, index);
            BindThresholdOutput(ref config, index);
            BindThresholdNumeric(ref config, index);
            // The editors' Enabled only follows the item: under Mono the regex test dialog disables
            // the window, and a two-way binding would write that False back to the item.
            foreach (Control control in TagTableLayoutPanel.Controls)
                foreach (Binding binding in control.DataBindings)
                    if (binding.PropertyName == "Enabled")
                        binding.DataSourceUpdateMode = DataSourceUpdateMode.Never;
            // From here on, browse-dialog edits raise SettingsChanged.
            m_SettingsChangeEventEnabledFlag = true;
            }

        /// <summary>
        /// Fills one row per item with its Enabled flag and binds it: the check box edits the flag,
        /// and the row's regex box, output box, threshold box and button follow it.
        /// </summary>
        private void BindThresholdEnable(ref RegexThresholdConfig config, uint index)
            {
            // The chained assignment gives the check box and the row's four editors the same
            // starting value, so a disabled item shows greyed-out editors straight away.
            ThresholdItemEnableCheckBox1.Checked = 
                ThresholdTagTextBox1.Enabled = 
                ThresholdOutputTextBox1.Enabled = 
                ThresholdNumericUpDown1.Enabled = 
                RegexTestButton1.Enabled =
                config[index].Enabled;
            ThresholdItemEnableCheckBox2.Checked = 
                ThresholdTagTextBox2.Enabled = 
                ThresholdOutputTextBox2.Enabled = 
                ThresholdNumericUpDown2.Enabled = 
                RegexTestButton2.Enabled =
                config[index + 1].Enabled;
            ThresholdItemEnableCheckBox3.Checked = 
                ThresholdTagTextBox3.Enabled = 
                ThresholdOutputTextBox3.Enabled = 
                ThresholdNumericUpDown3.Enabled = 
                RegexTestButton3.Enabled =
                config[index + 2].Enabled;
            ThresholdItemEnableCheckBox4.Checked = 
                ThresholdTagTextBox4.Enabled = 
                ThresholdOutputTextBox4.Enabled = 
                ThresholdNumericUpDown4.Enabled = 
                RegexTestButton4.Enabled =
                config[index + 3].Enabled;
            ThresholdItemEnableCheckBox5.Checked = 
                ThresholdTagTextBox5.Enabled = 
                ThresholdOutputTextBox5.Enabled = 
                ThresholdNumericUpDown5.Enabled = 
                RegexTestButton5.Enabled =
                config[index + 4].Enabled;
            ThresholdItemEnableCheckBox6.Checked = 
                ThresholdTagTextBox6.Enabled = 
                ThresholdOutputTextBox6.Enabled = 
                ThresholdNumericUpDown6.Enabled = 
                RegexTestButton6.Enabled =
                config[index + 5].Enabled;
            ThresholdItemEnableCheckBox7.Checked = 
                ThresholdTagTextBox7.Enabled = 
                ThresholdOutputTextBox7.Enabled = 
                ThresholdNumericUpDown7.Enabled = 
                RegexTestButton7.Enabled =
                config[index + 6].Enabled;
            ThresholdItemEnableCheckBox8.Checked = 
                ThresholdTagTextBox8.Enabled = 
                ThresholdOutputTextBox8.Enabled = 
                ThresholdNumericUpDown8.Enabled = 
                RegexTestButton8.Enabled =
                config[index + 7].Enabled;
            ThresholdItemEnableCheckBox9.Checked = 
                ThresholdTagTextBox9.Enabled =  
                ThresholdOutputTextBox9.Enabled = 
                ThresholdNumericUpDown9.Enabled = 
                RegexTestButton9.Enabled =
                config[index + 8].Enabled;
            ThresholdItemEnableCheckBox10.Checked = 
                ThresholdTagTextBox10.Enabled = 
                ThresholdOutputTextBox10.Enabled = 
                ThresholdNumericUpDown10.Enabled = 
                RegexTestButton10.Enabled =
                config[index + 9].Enabled;
           
            // Two-way: ticking the box writes Enabled to the item at once rather than on
            // validation, which through the Enabled bindings below greys out or restores the rest
            // of the row.
            ThresholdItemEnableCheckBox1.DataBindings.Add("Checked", config[index], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdItemEnableCheckBox2.DataBindings.Add("Checked", config[index + 1], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdItemEnableCheckBox3.DataBindings.Add("Checked", config[index + 2], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdItemEnableCheckBox4.DataBindings.Add("Checked", config[index + 3], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdItemEnableCheckBox5.DataBindings.Add("Checked", config[index + 4], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdItemEnableCheckBox6.DataBindings.Add("Checked", config[index + 5], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdItemEnableCheckBox7.DataBindings.Add("Checked", config[index + 6], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdItemEnableCheckBox8.DataBindings.Add("Checked", config[index + 7], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdItemEnableCheckBox9.DataBindings.Add("Checked", config[index + 8], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdItemEnableCheckBox10.DataBindings.Add("Checked", config[index + 9], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            
            // Added as OnPropertyChanged but switched to Never by Bind after all helpers run, so
            // these become item-to-control only.
            RegexTestButton1.DataBindings.Add("Enabled", config[index], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton2.DataBindings.Add("Enabled", config[index + 1], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton3.DataBindings.Add("Enabled", config[index + 2], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton4.DataBindings.Add("Enabled", config[index + 3], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton5.DataBindings.Add("Enabled", config[index + 4], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton6.DataBindings.Add("Enabled", config[index + 5], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton7.DataBindings.Add("Enabled", config[index + 6], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton8.DataBindings.Add("Enabled", config[index + 7], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton9.DataBindings.Add("Enabled", config[index + 8], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            RegexTestButton10.DataBindings.Add("Enabled", config[index + 9], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);

            // The row's regex box follows the item's flag; with the mode later set to Never its
            // own Enabled changes never reach the item.
            ThresholdTagTextBox1.DataBindings.Add("Enabled", config[index], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox2.DataBindings.Add("Enabled", config[index + 1], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox3.DataBindings.Add("Enabled", config[index + 2], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox4.DataBindings.Add("Enabled", config[index + 3], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox5.DataBindings.Add("Enabled", config[index + 4], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox6.DataBindings.Add("Enabled", config[index + 5], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox7.DataBindings.Add("Enabled", config[index + 6], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox8.DataBindings.Add("Enabled", config[index + 7], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox9.DataBindings.Add("Enabled", config[index + 8], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox10.DataBindings.Add("Enabled", config[index + 9], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);

            // Output boxes follow the same one-way rule as the regex boxes above.
            ThresholdOutputTextBox1.DataBindings.Add("Enabled", config[index], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox2.DataBindings.Add("Enabled", config[index + 1], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox3.DataBindings.Add("Enabled", config[index + 2], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox4.DataBindings.Add("Enabled", config[index + 3], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox5.DataBindings.Add("Enabled", config[index + 4], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox6.DataBindings.Add("Enabled", config[index + 5], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox7.DataBindings.Add("Enabled", config[index + 6], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox8.DataBindings.Add("Enabled", config[index + 7], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox9.DataBindings.Add("Enabled", config[index + 8], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox10.DataBindings.Add("Enabled", config[index + 9], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);

            // The threshold boxes are bound twice, here for Enabled and in BindThresholdNumeric
            // for Value.
            ThresholdNumericUpDown1.DataBindings.Add("Enabled", config[index], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown2.DataBindings.Add("Enabled", config[index + 1], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown3.DataBindings.Add("Enabled", config[index + 2], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown4.DataBindings.Add("Enabled", config[index + 3], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown5.DataBindings.Add("Enabled", config[index + 4], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown6.DataBindings.Add("Enabled", config[index + 5], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown7.DataBindings.Add("Enabled", config[index + 6], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown8.DataBindings.Add("Enabled", config[index + 7], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown9.DataBindings.Add("Enabled", config[index + 8], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown10.DataBindings.Add("Enabled", config[index + 9], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
            }

        /// <summary>
        /// Binds each threshold box to its item's ThresholdDeltaPercent. The stored value widens
        /// to decimal because the control's Value is decimal.
        /// </summary>
        private void BindThresholdNumeric(ref RegexThresholdConfig config, uint index)
            {
            // Sets each box before binding so it shows the item's value; a stored value outside
            // the box's Minimum to Maximum range would be rejected by the control.
            ThresholdNumericUpDown1.Value = config[index].ThresholdDeltaPercent;
            ThresholdNumericUpDown2.Value = config[index + 1].ThresholdDeltaPercent;
            ThresholdNumericUpDown3.Value = config[index + 2].ThresholdDeltaPercent;
            ThresholdNumericUpDown4.Value = config[index + 3].ThresholdDeltaPercent;
            ThresholdNumericUpDown5.Value = config[index + 4].ThresholdDeltaPercent;
            ThresholdNumericUpDown6.Value = config[index + 5].ThresholdDeltaPercent;
            ThresholdNumericUpDown7.Value = config[index + 6].ThresholdDeltaPercent;
            ThresholdNumericUpDown8.Value = config[index + 7].ThresholdDeltaPercent;
            ThresholdNumericUpDown9.Value = config[index + 8].ThresholdDeltaPercent;
            ThresholdNumericUpDown10.Value = config[index + 9].ThresholdDeltaPercent;

            // Two-way with formatting on: stepping a box pushes the new value straight into the
            // item's ThresholdDeltaPercent.
            ThresholdNumericUpDown1.DataBindings.Add("Value", config[index], "ThresholdDeltaPercent", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown2.DataBindings.Add("Value", config[index + 1], "ThresholdDeltaPercent", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown3.DataBindings.Add("Value", config[index + 2], "ThresholdDeltaPercent", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown4.DataBindings.Add("Value", config[index + 3], "ThresholdDeltaPercent", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown5.DataBindings.Add("Value", config[index + 4], "ThresholdDeltaPercent", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown6.DataBindings.Add("Value", config[index + 5], "ThresholdDeltaPercent", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown7.DataBindings.Add("Value", config[index + 6], "ThresholdDeltaPercent", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown8.DataBindings.Add("Value", config[index + 7], "ThresholdDeltaPercent", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown9.DataBindings.Add("Value", config[index + 8], "ThresholdDeltaPercent", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdNumericUpDown10.DataBindings.Add("Value", config[index + 9], "ThresholdDeltaPercent", true, DataSourceUpdateMode.OnPropertyChanged);
            }

        /// <summary>
        /// Shows and binds each item's regex pattern in the column headed "Regex".
        /// </summary>
        private void BindThresholdRegex(ref RegexThresholdConfig config, uint index)
            {
            // Initial text comes straight from the item; the binding added below then keeps box
            // and item in step.
            ThresholdTagTextBox1.Text = config[index].Regex;
            ThresholdTagTextBox2.Text = config[index + 1].Regex;
            ThresholdTagTextBox3.Text = config[index + 2].Regex;
            ThresholdTagTextBox4.Text = config[index + 3].Regex;
            ThresholdTagTextBox5.Text = config[index + 4].Regex;
            ThresholdTagTextBox6.Text = config[index + 5].Regex;
            ThresholdTagTextBox7.Text = config[index + 6].Regex;
            ThresholdTagTextBox8.Text = config[index + 7].Regex;
            ThresholdTagTextBox9.Text = config[index + 8].Regex;
            ThresholdTagTextBox10.Text = config[index + 9].Regex;

            // The data member is the constant "Regex", i.e. the item's Regex property; typing in
            // the box, or the browse handler setting Text, updates the item on each change.
            ThresholdTagTextBox1.DataBindings.Add("Text", config[index], m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox2.DataBindings.Add("Text", config[index + 1], m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox3.DataBindings.Add("Text", config[index + 2], m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox4.DataBindings.Add("Text", config[index + 3], m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox5.DataBindings.Add("Text", config[index + 4], m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox6.DataBindings.Add("Text", config[index + 5], m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox7.DataBindings.Add("Text", config[index + 6], m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox8.DataBindings.Add("Text", config[index + 7], m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox9.DataBindings.Add("Text", config[index + 8], m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdTagTextBox10.DataBindings.Add("Text", config[index + 9], m_DefaultTagTitle, true, DataSourceUpdateMode.OnPropertyChanged);
            }

        /// <summary>
        /// Shows and binds each item's output template in the column headed "Output".
        /// </summary>
        private void BindThresholdOutput(ref RegexThresholdConfig config, uint index)
            {
            // Same pattern as the regex column: load the current value, then bind two-way.
            ThresholdOutputTextBox1.Text = config[index].Output;
            ThresholdOutputTextBox2.Text = config[index + 1].Output;
            ThresholdOutputTextBox3.Text = config[index + 2].Output;
            ThresholdOutputTextBox4.Text = config[index + 3].Output;
            ThresholdOutputTextBox5.Text = config[index + 4].Output;
            ThresholdOutputTextBox6.Text = config[index + 5].Output;
            ThresholdOutputTextBox7.Text = config[index + 6].Output;
            ThresholdOutputTextBox8.Text = config[index + 7].Output;
            ThresholdOutputTextBox9.Text = config[index + 8].Output;
            ThresholdOutputTextBox10.Text = config[index + 9].Output;

            // Bound to the item's Output property; the browse handler's write to Text reaches the
            // item through this binding.
            ThresholdOutputTextBox1.DataBindings.Add("Text", config[index], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox2.DataBindings.Add("Text", config[index + 1], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox3.DataBindings.Add("Text", config[index + 2], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox4.DataBindings.Add("Text", config[index + 3], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox5.DataBindings.Add("Text", config[index + 4], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox6.DataBindings.Add("Text", config[index + 5], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox7.DataBindings.Add("Text", config[index + 6], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox8.DataBindings.Add("Text", config[index + 7], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox9.DataBindings.Add("Text", config[index + 8], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
            ThresholdOutputTextBox10.DataBindings.Add("Text", config[index + 9], "Output", true, DataSourceUpdateMode.OnPropertyChanged);
            }

        #endregion //Binding Methods

        //-----------------------------------------------------------------------

        #region Setup Label Methods

        private void SetupLabels()
            {
            // A row uses its RowLabels entry only when the list is long enough to reach it; with
            // three labels rows 1 to 3 show those labels and row 4 falls back to "Regex 4".
            ThresholdItemEnableCheckBox1.Text = (m_RowLabels.Count >= (1)) ? m_RowLabels[0] : m_TagTitle + " 1";
            ThresholdItemEnableCheckBox2.Text = (m_RowLabels.Count >= (2)) ? m_RowLabels[1] : m_TagTitle + " 2";
            ThresholdItemEnableCheckBox3.Text = (m_RowLabels.Count >= (3)) ? m_RowLabels[2] : m_TagTitle + " 3";
            ThresholdItemEnableCheckBox4.Text = (m_RowLabels.Count >= (4)) ? m_RowLabels[3] : m_TagTitle + " 4";
            ThresholdItemEnableCheckBox5.Text = (m_RowLabels.Count >= (5)) ? m_RowLabels[4] : m_TagTitle + " 5";
            ThresholdItemEnableCheckBox6.Text = (m_RowLabels.Count >= (6)) ? m_RowLabels[5] : m_TagTitle + " 6";
            ThresholdItemEnableCheckBox7.Text = (m_RowLabels.Count >= (7)) ? m_RowLabels[6] : m_TagTitle + " 7";
            ThresholdItemEnableCheckBox8.Text = (m_RowLabels.Count >= (8)) ? m_RowLabels[7] : m_TagTitle + " 8";
            ThresholdItemEnableCheckBox9.Text = (m_RowLabels.Count >= (9)) ? m_RowLabels[8] : m_TagTitle + " 9";
            ThresholdItemEnableCheckBox10.Text = (m_RowLabels.Count >= (10)) ? m_RowLabels[9] : m_TagTitle + " 10";
            }
        #endregion

        //-----------------------------------------------------------------------

        #region Control events
        private void RegexThresholdTagControl_Load(object sender, EventArgs e)
            {
            // Captions are set once here, so they reflect RowLabels as it stands when the control
            // first loads.
            SetupLabels();
            }
        #endregion //Control events

        //-----------------------------------------------------------------------

        #region Events handling
        event EventHandler m_SettingsChanged;
        /// <summary>
        /// Starts false, so no SettingsChanged is raised before the first Bind finishes.
        /// </summary>
        bool m_SettingsChangeEventEnabledFlag;

        /// <summary>
        /// Explicit accessors forward to the private field, which OnSettingsChanged checks for
        /// subscribers.
        /// </summary>
        public event EventHandler SettingsChanged
            {
            // Handlers are combined in subscription order and all run on each raise.
            add { m_SettingsChanged += value; }
            remove { m_SettingsChanged -= value; }
            }

        /// <summary>
        /// Raises SettingsChanged with this control as sender; in this class it is called only
        /// after the browse dialog is accepted.
        /// </summary>
        private void OnSettingsChanged()
            {
            // Both conditions must hold: nothing is raised during Bind, and nothing when no
            // handler is attached.
            if(m_SettingsChangeEventEnabledFlag)
            if (m_SettingsChanged != null)
            m_SettingsChanged(this, new EventArgs());
            }

        #endregion //Events handling

        //-----------------------------------------------------------------------

        #region Tag (Browse) Button handling
        RegexThresholdConfig m_Configuration;
        /// <summary>
        /// Item number shown in table row 2; rows below it are offset from this value.
        /// </summary>
        uint m_Index;

        /// <summary>
        /// Shared Click handler for all ten "..." buttons; the row the button sits in picks both
        /// the item and the editors to read and update.
        /// </summary>
        private void BrowseItemButton_Click(object sender, EventArgs e)
            {
            // Guards the GetRow call, which needs a control placed in the table.
            if (sender is Control)
                {
                // Before the first Bind there is no configuration to read a Sample from, so the
                // click is ignored.
                if (m_Configuration == null)
                    return;

                // Item rows start at table row 2, because row 0 is a spacer and row 1 holds the
                // column headers.
                int row = TagTableLayoutPanel.GetRow(sender as Control);
                // Example: with m_Index 10 a click on the button in table row 5 gives 10 + 5 - 2 =
                // 13, the item behind the fourth row of editors.
                uint index = (uint)(m_Index + row - 2);

                // Column 1 of the same row holds the regex box for this item.
                Control regexTextBox = 
                    TagTableLayoutPanel.GetControlFromPosition(1, row);

                string pattern = regexTextBox.Text;

                // Column 2 holds the output template box.
                Control templateTextBox =
                    TagTableLayoutPanel.GetControlFromPosition(2, row);

                string template = templateTextBox.Text;

                // The form starts with the row's current pattern and template and the item's
                // stored sample text.
                RegexTestForm frm = new RegexTestForm();
                frm.Pattern = pattern;
                frm.Template = template;
                // Sample is not shown by any editor in this control, so it is read from the item
                // directly.
                frm.Sample = m_Configuration[index].Sample;

                // A cancelled dialog leaves the boxes, the item and the event untouched.
                if (frm.ShowDialog() == DialogResult.OK)
                    {
                    // Written into the boxes, not the item: the two-way Text bindings then pass
                    // the new pattern and template on to the item.
                    regexTextBox.Text = frm.Pattern;
                    templateTextBox.Text = frm.Template;
                    // Sample has no binding, so it goes straight into the item.
                    m_Configuration[index].Sample = frm.Sample;
                    // Reported after all three values are stored, so handlers see the updated
                    // item.
                    OnSettingsChanged();
                    }
                }
           }

        #endregion //Tag (Browse) Button handling

        //-----------------------------------------------------------------------

        }
    }
