/*
 * A grid of twelve input rows, each with an enable check box and start and end text boxes, is
 * bound to a consecutive slice of the InputCoilConfig entries of an MDC3GConfiguration. The
 * constructor builds three parallel lists of the row controls in row order, and Bind clears old
 * bindings, relabels the rows, then pushes values into the controls and binds them to the entries
 * from a starting index. Every check box and text box edit funnels into OnSettingsChanged, which
 * raises SettingsChanged only once Bind has finished. Bind must be called before the controls show
 * any configuration.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Windows.Forms;

using Predator.GUI;
using PredatorMDC3GComponent.Configuration;

namespace PredatorMDC3GComponent.GUIComponents
{
    public partial class MDC3GInputCoilControl : UserControl
    {

        #region Constants
        /// <summary>
        /// Beyond being the default header text, this value is also passed as the data member name
        /// when binding the start text boxes, so changing it changes which configuration property
        /// they bind to.
        /// </summary>
        private const string   m_DefaultStartColumTitle  = "Start";
        /// <summary>
        /// Like the start title, this doubles as the data member name for the end text box
        /// bindings.
        /// </summary>
        private const string   m_DefaultEndColumTitle    = "End";
        private const bool     m_DefaultDisplayReadType  = false;

        /// <summary>
        /// Holds one fallback label per row; SetupLabels indexes it by row position, so it must
        /// have at least as many entries as m_EnableControls.
        /// </summary>
        private static readonly List<string> m_DefaultRowLabels = new List<string> { 
			"1st Input",
			"2nd Input",
			"3rd Input",
			"4th Input",
			"5th Input",
			"6th Input",
			"7th Input",
			"8th Input",
			"9th Input",
			"10th Input",
			"11th Input",
			"12th Input"
        };
        #endregion

        #region Fields
        /// <summary>
        /// These three lists are parallel: position i in each is the control for row i, which the
        /// Bind helpers map to configuration entry index + i.
        /// </summary>
        private List<CheckBox> m_EnableControls;
        private List<HighlightTextBox> m_HighTextControls;
        private List<HighlightTextBox> m_LowTextControls;
        /// <summary>
        /// Flat union of the three row lists, used only so ClearBindings can strip every binding in
        /// one pass.
        /// </summary>
        private List<Control> m_AllControls;
        #endregion

        #region Properties

        [
 Category("Predator Elements"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Editor("System.Windows.Forms.Design.StringCollectionEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))
        ]
        public StringCollection RowLabels
        {
            get { return m_RowLabels; }
            set { m_RowLabels = value; }
        }
        private StringCollection m_RowLabels = new StringCollection();

        
        [
 DefaultValue(m_DefaultStartColumTitle), Category("Predator Elements"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)
        ]
        public string StartColumnTitle
        {
            get { return m_StartColumnTitle; }
            // Updates the header label and the backing field in one assignment so they cannot
            // drift apart.
            set { StartTitleLabel.Text = m_StartColumnTitle = value; }
        }
        private string m_StartColumnTitle = m_DefaultStartColumTitle;

        
        [
 DefaultValue(m_DefaultEndColumTitle), Category("Predator Elements"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)
        ]
        public string EndColumnTitle
        {
            get { return m_EndColumnTitle; }
            set { EndTitleLabel.Text = m_EndColumnTitle = value; }
        }
        private string m_EndColumnTitle = m_DefaultEndColumTitle;

        #endregion

        #region Constructor

        public MDC3GInputCoilControl()
        {
            // Must run first, because the title labels and row controls assigned below are created
            // here.
            InitializeComponent();

            StartTitleLabel.Text = m_StartColumnTitle;
            EndTitleLabel.Text = m_EndColumnTitle;

            LoadControlCollections();
        }
        #endregion

        #region Method
        private void SetupLabels()
        {
            int i = 0;
            foreach (CheckBox checkBox in m_EnableControls)
            {
                // Uses the caller's label where RowLabels has an entry at this position, else the
                // default; for example, with 3 RowLabels entries, rows 1 to 3 take them and rows 4
                // to 12 show "4th Input" through "12th Input".
                checkBox.Text = (m_RowLabels.Count >= (i + 1)) ? m_RowLabels[i] : m_DefaultRowLabels[i];
                ++i;
            }

            // Writing back through the setters also refreshes the header labels; a blank or
            // whitespace title reverts to the default.
            StartColumnTitle = String.IsNullOrWhiteSpace(StartColumnTitle) ? m_DefaultStartColumTitle : StartColumnTitle;
            EndColumnTitle = String.IsNullOrWhiteSpace(EndColumnTitle) ? m_DefaultEndColumTitle : EndColumnTitle;
        }

        private void LoadControlCollections()
        {
            m_EnableControls = new List<CheckBox> {   EnableCheckBox1,   EnableCheckBox2,  EnableCheckBox3,  EnableCheckBox4,
                                                    EnableCheckBox5,   EnableCheckBox6,  EnableCheckBox7,  EnableCheckBox8,  
                                                    EnableCheckBox9,    EnableCheckBox10,  EnableCheckBox11, EnableCheckBox12};

            m_HighTextControls = new List<HighlightTextBox> { HighTextBox1,   HighTextBox2,   HighTextBox3,   HighTextBox4,
                                                            HighTextBox5,   HighTextBox6,   HighTextBox7,   HighTextBox8, 
                                                            HighTextBox9,   HighTextBox10,  HighTextBox11,  HighTextBox12};

            m_LowTextControls = new List<HighlightTextBox>{ LowTextBox1,    LowTextBox2,    LowTextBox3,    LowTextBox4,
                                                            LowTextBox5,    LowTextBox6,    LowTextBox7,    LowTextBox8,
                                                            LowTextBox9,    LowTextBox10,   LowTextBox11,   LowTextBox12};


            m_AllControls = new List<Control>();
            m_AllControls.AddRange(m_EnableControls);
            m_AllControls.AddRange(m_HighTextControls);
            m_AllControls.AddRange(m_LowTextControls);

        }

        private void ClearBindings()
        {
            foreach(Control control in m_AllControls)
            {
                // Bind relies on this step, since WinForms rejects a second binding to the same
                // control property.
                control.DataBindings.Clear();
            }
        }

        private void BindEnableControls(ref MDC3GConfiguration config, uint index)
        {
            uint i = 0;
            foreach(CheckBox checkBox in m_EnableControls)
            {
                // With index 12, the twelve rows map to InputCoilConfig[12] through [23], so the
                // list must hold at least index + 12 entries.
                int configIndex = (int) (index+i);
                checkBox.Checked = config.InputCoilConfig[configIndex].Enabled;
                // OnPropertyChanged writes each tick straight back into the entry's Enabled flag.
                checkBox.DataBindings.Add("Checked", config.InputCoilConfig[configIndex], "Enabled", true, DataSourceUpdateMode.OnPropertyChanged);
                ++i;
            }
        }

        private void BindHighTextControls(ref MDC3GConfiguration config, uint index)
        {
            uint i = 0;
            foreach(HighlightTextBox highTextBox in m_HighTextControls)
            {
                int configIndex = (int)(index + i);
                highTextBox.Enabled = config.InputCoilConfig[configIndex].Enabled;
                highTextBox.Text = config.InputCoilConfig[configIndex].Start;
                // Enabled is bound with DataSourceUpdateMode.Never, so the box follows the entry's
                // Enabled flag but never writes it back.
                highTextBox.DataBindings.Add("Enabled", config.InputCoilConfig[configIndex], "Enabled", true, DataSourceUpdateMode.Never);
                // The data member here is the "Start" constant, so the text binds to the entry's
                // Start property and writes back on every change.
                highTextBox.DataBindings.Add("Text", config.InputCoilConfig[configIndex], m_DefaultStartColumTitle, true, DataSourceUpdateMode.OnPropertyChanged);
                ++i;
            }
        }

        private void BindLowTextControls(ref MDC3GConfiguration config, uint index)
        {
            uint i = 0;
            foreach(HighlightTextBox lowTextBox in m_LowTextControls)
            {
                int configIndex = (int) (index+i);
                lowTextBox.Enabled = config.InputCoilConfig[configIndex].Enabled;
                lowTextBox.Text = config.InputCoilConfig[configIndex].Start;
                lowTextBox.DataBindings.Add("Enabled", config.InputCoilConfig[configIndex], "Enabled", true, DataSourceUpdateMode.Never);
                // Binds the text to the entry's End property, named through the default end title
                // constant.
                lowTextBox.DataBindings.Add("Text", config.InputCoilConfig[configIndex], m_DefaultEndColumTitle, true, DataSourceUpdateMode.OnPropertyChanged);
                ++i;
            }
        }

        public void Bind(ref MDC3GConfiguration config, uint index)
        {
            // Setting Checked and Text below fires the change handlers; the flag stays off until
            // binding is complete, so listeners get no events for values that merely came from the
            // configuration.
            m_SettingsChangeEventEnabledFlag = false;

            ClearBindings();

            SetupLabels();
            BindEnableControls(ref config, index);
            BindHighTextControls(ref config, index);
            BindLowTextControls(ref config, index);

            m_SettingsChangeEventEnabledFlag = true;
        }
        #endregion

        #region Events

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
        /// Backing delegate for the public event; the flag beside it defaults to false, so nothing
        /// is raised before the first Bind.
        /// </summary>
        event EventHandler m_SettingsChanged;
        bool m_SettingsChangeEventEnabledFlag;
        public void OnSettingsChanged()
        {
            // Fires only when raising is enabled and at least one handler is attached, so calls
            // with no subscribers do nothing.
            if (m_SettingsChangeEventEnabledFlag
                && m_SettingsChanged != null)
            {
                m_SettingsChanged(this, new EventArgs());
            }
        }

        /// <summary>
        /// Each designer-wired handler below funnels into OnSettingsChanged, so all of them obey
        /// the same suppression flag.
        /// </summary>
        private void PredatorTextBox_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            OnSettingsChanged();
        }

        private void Any_TextChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void Any_ValueChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }
        #endregion
    }
}
