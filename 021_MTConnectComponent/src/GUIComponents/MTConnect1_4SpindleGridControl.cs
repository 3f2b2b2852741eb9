/*
 * Presents an editable grid that maps spindle execution states to text values for each controller
 * mode, and keeps those values in two-way sync with a GridConfig. The rows are Ready, Active,
 * Interrupted, Stopped, Feed Hold, Program Stopped, Optional Stop and Program Completed, and the
 * columns are Auto, Manual, MDI, Semi Auto and Edit, with an optional spindle name box above them.
 * InitializeComponent builds the layout and wires each grid box's PropertyChanged event, and the
 * name box's KeyPress, to OnSettingsChanged, which raises SettingsChanged. Bind attaches a config
 * and can be called again to switch configs, because it first clears the previous bindings.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using MTConnectComponent.Versions.Version1_4;
using Predator.GUI;

namespace MTConnectComponent.GUIComponents
{
    /// <summary>
    /// Each of the 40 grid cells has its own field and appears in both ClearBindings and Bind, and
    /// the 32 non-Auto cells also appear in UpdateControllerModeMissing. Adding or removing a cell
    /// therefore means editing all of those lists together with InitializeComponent.
    /// </summary>
    public class MTConnect1_4SpindleGridControl : UserControl
    {
        /// <summary>
        /// Backing delegate for the public SettingsChanged event; it is null while nothing is
        /// subscribed, which OnSettingsChanged checks before invoking.
        /// </summary>
        private event EventHandler m_SettingsChanged;
        /// <summary>
        /// Kept in step with the spindle name controls only through UpdateSpindleNameVisibility.
        /// The constructor does not apply it, so until the property is first set the getter reports
        /// false while both controls keep their default visibility.
        /// </summary>
        private bool m_ShowSpindleName = false;
        private bool m_ControllerModeMissing = false;

        private IContainer components = null;
        private TableLayoutPanel tableLayoutPanel1;
        private TextBox SpindleNameTextBox;
        private Label SpindleNameLabel;
        private Label label5;
        private Label label6;
        private Label label7;
        private Label label8;
        private Label label9;
        private Label label11;
        private Label label12;
        private Label label13;
        private Label label14;
        private Label label15;
        private Label label16;
        private Label label17;
        private HighlightTextBox AutoReadyTextBox;
        private HighlightTextBox ManualReadyTextBox;
        private HighlightTextBox MDIReadyTextBox;
        private HighlightTextBox SemiAutoReadyTextBox;
        private HighlightTextBox EditReadyTextBox;
        private HighlightTextBox AutoActiveTextBox;
        private HighlightTextBox ManualActiveTextBox;
        private HighlightTextBox MDIActiveTextBox;
        private HighlightTextBox SemiAutoActiveTextBox;
        private HighlightTextBox EditActiveTextBox;
        private HighlightTextBox AutoInterruptedTextBox;
        private HighlightTextBox ManualInterruptedTextBox;
        private HighlightTextBox MDIInterruptedTextBox;
        private HighlightTextBox SemiAutoInterruptedTextBox;
        private HighlightTextBox EditInterruptedTextBox;
        private HighlightTextBox AutoFeedHoldTextBox;
        private HighlightTextBox ManualFeedHoldTextBox;
        private HighlightTextBox MDIFeedHoldTextBox;
        private HighlightTextBox SemiAutoFeedHoldTextBox;
        private HighlightTextBox EditFeedHoldTextBox;
        private HighlightTextBox AutoPrgStoppedTextBox;
        private HighlightTextBox ManualPrgStoppedTextBox;
        private HighlightTextBox MDIPrgStoppedTextBox;
        private HighlightTextBox SemiAutoPrgStoppedTextBox;
        private HighlightTextBox EditPrgStoppedTextBox;
        private HighlightTextBox AutoOptionalStopTextBox;
        private HighlightTextBox ManualOptionalStopTextBox;
        private HighlightTextBox MDIOptionalStopTextBox;
        private HighlightTextBox SemiAutoOptionalStopTextBox;
        private HighlightTextBox EditOptionalStopTextBox;
        private HighlightTextBox AutoPrgCompletedTextBox;
        private HighlightTextBox ManualPrgCompletedTextBox;
        private HighlightTextBox MDIPrgCompletedTextBox;
        private HighlightTextBox SemiAutoPrgCompletedTextBox;
        private HighlightTextBox EditPrgCompletedTextBox;
        /// <summary>
        /// Row header for the Stopped row, which sits in table row 5 between Interrupted and Feed
        /// Hold even though its controls are declared and created last.
        /// </summary>
        private Label label18;
        private HighlightTextBox AutoStoppedTextBox;
        private HighlightTextBox ManualStoppedTextBox;
        private HighlightTextBox MDIStoppedTextBox;
        private HighlightTextBox SemiAutoStoppedTextBox;
        private HighlightTextBox EditStoppedTextBox;

        public MTConnect1_4SpindleGridControl()
        {
            // Builds all child controls and wires their events; no config is bound until Bind is
            // called.
            InitializeComponent();
        }

        [DefaultValue(false)]
        [Category("Predator Elements")]
        public bool ShowSpindleName
        {
            get { return m_ShowSpindleName; }
            // Goes through UpdateSpindleNameVisibility so the field and both controls change
            // together.
            set { UpdateSpindleNameVisibility(value); }
        }

        [Category("Predator Elements")]
        [DefaultValue(false)]
        public bool ControllerModeMissing
        {
            get
            {
                return m_ControllerModeMissing;
            }
            set
            {
                m_ControllerModeMissing = value;
                // Setting true disables every non-Auto cell and setting false re-enables them; the
                // Auto column is not touched either way.
                UpdateControllerModeMissing(value);
            }
        }

        /// <summary>
        /// Exposes m_SettingsChanged through explicit accessors; subscribers hear about changes
        /// when a grid cell reports a property change or a key is pressed in the spindle name box.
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

        /// <summary>
        /// Public so a host can raise SettingsChanged itself; it does nothing when there are no
        /// subscribers. The sender is this control and the event args carry no data.
        /// </summary>
        public void OnSettingsChanged()
        {
            if (m_SettingsChanged != null)
            {
                m_SettingsChanged(this, new EventArgs());
            }
        }

        private void UpdateSpindleNameVisibility(bool visible)
        {
            // The chained assignment gives every target the same value: SpindleNameTextBox.Visible
            // is set first, then SpindleNameLabel.Visible, then m_ShowSpindleName.
            this.m_ShowSpindleName = this.SpindleNameLabel.Visible = this.SpindleNameTextBox.Visible = visible;
        }

        /// <summary>
        /// Removes every binding that Bind creates. This must run before rebinding, because
        /// ControlBindingsCollection rejects a second binding to the same Text property with an
        /// ArgumentException.
        /// </summary>
        private void ClearBindings()
        {
            this.SpindleNameTextBox.DataBindings.Clear();
            this.AutoReadyTextBox.DataBindings.Clear();
            this.ManualReadyTextBox.DataBindings.Clear();
            this.MDIReadyTextBox.DataBindings.Clear();
            this.SemiAutoReadyTextBox.DataBindings.Clear();
            this.EditReadyTextBox.DataBindings.Clear();

            this.AutoActiveTextBox.DataBindings.Clear();
            this.ManualActiveTextBox.DataBindings.Clear();
            this.MDIActiveTextBox.DataBindings.Clear();
            this.SemiAutoActiveTextBox.DataBindings.Clear();
            this.EditActiveTextBox.DataBindings.Clear();

            this.AutoInterruptedTextBox.DataBindings.Clear();
            this.ManualInterruptedTextBox.DataBindings.Clear();
            this.MDIInterruptedTextBox.DataBindings.Clear();
            this.SemiAutoInterruptedTextBox.DataBindings.Clear();
            this.EditInterruptedTextBox.DataBindings.Clear();

            this.AutoStoppedTextBox.DataBindings.Clear();
            this.ManualStoppedTextBox.DataBindings.Clear();
            this.MDIStoppedTextBox.DataBindings.Clear();
            this.SemiAutoStoppedTextBox.DataBindings.Clear();
            this.EditStoppedTextBox.DataBindings.Clear();

            this.AutoFeedHoldTextBox.DataBindings.Clear();
            this.ManualFeedHoldTextBox.DataBindings.Clear();
            this.MDIFeedHoldTextBox.DataBindings.Clear();
            this.SemiAutoFeedHoldTextBox.DataBindings.Clear();
            this.EditFeedHoldTextBox.DataBindings.Clear();

            this.AutoPrgStoppedTextBox.DataBindings.Clear();
            this.ManualPrgStoppedTextBox.DataBindings.Clear();
            this.MDIPrgStoppedTextBox.DataBindings.Clear();
            this.SemiAutoPrgStoppedTextBox.DataBindings.Clear();
            this.EditPrgStoppedTextBox.DataBindings.Clear();

            this.AutoOptionalStopTextBox.DataBindings.Clear();
            this.ManualOptionalStopTextBox.DataBindings.Clear();
            this.MDIOptionalStopTextBox.DataBindings.Clear();
            this.SemiAutoOptionalStopTextBox.DataBindings.Clear();
            this.EditOptionalStopTextBox.DataBindings.Clear();

            this.AutoPrgCompletedTextBox.DataBindings.Clear();
            this.ManualPrgCompletedTextBox.DataBindings.Clear();
            this.MDIPrgCompletedTextBox.DataBindings.Clear();
            this.SemiAutoPrgCompletedTextBox.DataBindings.Clear();
            this.EditPrgCompletedTextBox.DataBindings.Clear();
        }

        /// <summary>
        /// Attaches config to the grid in three steps: it clears the old bindings, copies each
        /// config value into its box, and then binds each box's Text to the matching config
        /// property. The bindings use formatting and DataSourceUpdateMode.OnPropertyChanged, so
        /// each edit is written back to config as the text changes rather than on validation. A
        /// null config throws on the first property read, after the old bindings are already gone.
        /// </summary>
        public void Bind(GridConfig config)
        {
            // Must run before the Add calls below; see ClearBindings.
            ClearBindings();

            // These Text assignments happen while the boxes are unbound, so nothing is written
            // back to config here.
            this.SpindleNameTextBox.Text = config.SpindleName;
            this.AutoReadyTextBox.Text = config.AutoReady;
            this.ManualReadyTextBox.Text = config.ManualReady;
            this.MDIReadyTextBox.Text = config.MDIReady;
            this.SemiAutoReadyTextBox.Text = config.SemiAutoReady;
            this.EditReadyTextBox.Text = config.EditReady;

            this.AutoActiveTextBox.Text = config.AutoActive;
            this.ManualActiveTextBox.Text = config.ManualActive;
            this.MDIActiveTextBox.Text = config.MDIActive;
            this.SemiAutoActiveTextBox.Text = config.SemiAutoActive;
            this.EditActiveTextBox.Text = config.EditActive;

            this.AutoInterruptedTextBox.Text = config.AutoInterrupted;
            this.ManualInterruptedTextBox.Text = config.ManualInterrupted;
            this.MDIInterruptedTextBox.Text = config.MDIInterrupted;
            this.SemiAutoInterruptedTextBox.Text = config.SemiAutoInterrupted;
            this.EditInterruptedTextBox.Text = config.EditInterrupted;

            this.AutoStoppedTextBox.Text = config.AutoStopped;
            this.ManualStoppedTextBox.Text = config.ManualStopped;
            this.MDIStoppedTextBox.Text = config.MDIStopped;
            this.SemiAutoStoppedTextBox.Text = config.SemiAutoStopped;
            this.EditStoppedTextBox.Text = config.EditStopped;

            this.AutoFeedHoldTextBox.Text = config.AutoFeedHold;
            this.ManualFeedHoldTextBox.Text = config.ManualFeedHold;
            this.MDIFeedHoldTextBox.Text = config.MDIFeedHold;
            this.SemiAutoFeedHoldTextBox.Text = config.SemiAutoFeedHold;
            this.EditFeedHoldTextBox.Text = config.EditFeedHold;

            this.AutoPrgStoppedTextBox.Text = config.AutoPrgStopped;
            this.ManualPrgStoppedTextBox.Text = config.ManualPrgStopped;
            this.MDIPrgStoppedTextBox.Text = config.MDIPrgStopped;
            this.SemiAutoPrgStoppedTextBox.Text = config.SemiAutoPrgStopped;
            this.EditPrgStoppedTextBox.Text = config.EditPrgStopped;

            // The Optional Stop boxes read properties whose names carry a Prg prefix that their
            // field names lack; the binding strings below use the same property names.
            this.AutoOptionalStopTextBox.Text = config.AutoPrgOptionalStop;
            this.ManualOptionalStopTextBox.Text = config.ManualPrgOptionalStop;
            this.MDIOptionalStopTextBox.Text = config.MDIPrgOptionalStop;
            this.SemiAutoOptionalStopTextBox.Text = config.SemiAutoPrgOptionalStop;
            this.EditOptionalStopTextBox.Text = config.EditPrgOptionalStop;

            this.AutoPrgCompletedTextBox.Text = config.AutoPrgCompleted;
            this.ManualPrgCompletedTextBox.Text = config.ManualPrgCompleted;
            this.MDIPrgCompletedTextBox.Text = config.MDIPrgCompleted;
            this.SemiAutoPrgCompletedTextBox.Text = config.SemiAutoPrgCompleted;
            this.EditPrgCompletedTextBox.Text = config.EditPrgCompleted;

            // Property names are resolved by string at run time. Renaming a GridConfig property
            // without updating these strings makes Add throw an ArgumentException instead of
            // causing a compile error.
            this.SpindleNameTextBox.DataBindings.Add("Text", config, "SpindleName", true, DataSourceUpdateMode.OnPropertyChanged);
            this.AutoReadyTextBox.DataBindings.Add("Text", config, "AutoReady", true, DataSourceUpdateMode.OnPropertyChanged);
            this.ManualReadyTextBox.DataBindings.Add("Text", config, "ManualReady", true, DataSourceUpdateMode.OnPropertyChanged);
            this.MDIReadyTextBox.DataBindings.Add("Text", config, "MDIReady", true, DataSourceUpdateMode.OnPropertyChanged);
            this.SemiAutoReadyTextBox.DataBindings.Add("Text", config, "SemiAutoReady", true, DataSourceUpdateMode.OnPropertyChanged);
            this.EditReadyTextBox.DataBindings.Add("Text", config, "EditReady", true, DataSourceUpdateMode.OnPropertyChanged);

            this.AutoActiveTextBox.DataBindings.Add("Text", config, "AutoActive", true, DataSourceUpdateMode.OnPropertyChanged);
            this.ManualActiveTextBox.DataBindings.Add("Text", config, "ManualActive", true, DataSourceUpdateMode.OnPropertyChanged);
            this.MDIActiveTextBox.DataBindings.Add("Text", config, "MDIActive", true, DataSourceUpdateMode.OnPropertyChanged);
            this.SemiAutoActiveTextBox.DataBindings.Add("Text", config, "SemiAutoActive", true, DataSourceUpdateMode.OnPropertyChanged);
            this.EditActiveTextBox.DataBindings.Add("Text", config, "EditActive", true, DataSourceUpdateMode.OnPropertyChanged);

            this.AutoInterruptedTextBox.DataBindings.Add("Text", config, "AutoInterrupted", true, DataSourceUpdateMode.OnPropertyChanged);
            this.ManualInterruptedTextBox.DataBindings.Add("Text", config, "ManualInterrupted", true, DataSourceUpdateMode.OnPropertyChanged);
            this.MDIInterruptedTextBox.DataBindings.Add("Text", config, "MDIInterrupted", true, DataSourceUpdateMode.OnPropertyChanged);
            this.SemiAutoInterruptedTextBox.DataBindings.Add("Text", config, "SemiAutoInterrupted", true, DataSourceUpdateMode.OnPropertyChanged);
            this.EditInterruptedTextBox.DataBindings.Add("Text", config, "EditInterrupted", true, DataSourceUpdateMode.OnPropertyChanged);

            this.AutoStoppedTextBox.DataBindings.Add("Text", config, "AutoStopped", true, DataSourceUpdateMode.OnPropertyChanged);
            this.ManualStoppedTextBox.DataBindings.Add("Text", config, "ManualStopped", true, DataSourceUpdateMode.OnPropertyChanged);
            this.MDIStoppedTextBox.DataBindings.Add("Text", config, "MDIStopped", true, DataSourceUpdateMode.OnPropertyChanged);
            this.SemiAutoStoppedTextBox.DataBindings.Add("Text", config, "SemiAutoStopped", true, DataSourceUpdateMode.OnPropertyChanged);
            this.EditStoppedTextBox.DataBindings.Add("Text", config, "EditStopped", true, DataSourceUpdateMode.OnPropertyChanged);

            this.AutoFeedHoldTextBox.DataBindings.Add("Text", config, "AutoFeedHold", true, DataSourceUpdateMode.OnPropertyChanged);
            this.ManualFeedHoldTextBox.DataBindings.Add("Text", config, "ManualFeedHold", true, DataSourceUpdateMode.OnPropertyChanged);
            this.MDIFeedHoldTextBox.DataBindings.Add("Text", config, "MDIFeedHold", true, DataSourceUpdateMode.OnPropertyChanged);
            this.SemiAutoFeedHoldTextBox.DataBindings.Add("Text", config, "SemiAutoFeedHold", true, DataSourceUpdateMode.OnPropertyChanged);
            this.EditFeedHoldTextBox.DataBindings.Add("Text", config, "EditFeedHold", true, DataSourceUpdateMode.OnPropertyChanged);

            this.AutoPrgStoppedTextBox.DataBindings.Add("Text", config, "AutoPrgStopped", true, DataSourceUpdateMode.OnPropertyChanged);
            this.ManualPrgStoppedTextBox.DataBindings.Add("Text", config, "ManualPrgStopped", true, DataSourceUpdateMode.OnPropertyChanged);
            this.MDIPrgStoppedTextBox.DataBindings.Add("Text", config, "MDIPrgStopped", true, DataSourceUpdateMode.OnPropertyChanged);
            this.SemiAutoPrgStoppedTextBox.DataBindings.Add("Text", config, "SemiAutoPrgStopped", true, DataSourceUpdateMode.OnPropertyChanged);
            this.EditPrgStoppedTextBox.DataBindings.Add("Text", config, "EditPrgStopped", true, DataSourceUpdateMode.OnPropertyChanged);

            this.AutoOptionalStopTextBox.DataBindings.Add("Text", config, "AutoPrgOptionalStop", true, DataSourceUpdateMode.OnPropertyChanged);
            this.ManualOptionalStopTextBox.DataBindings.Add("Text", config, "ManualPrgOptionalStop", true, DataSourceUpdateMode.OnPropertyChanged);
            this.MDIOptionalStopTextBox.DataBindings.Add("Text", config, "MDIPrgOptionalStop", true, DataSourceUpdateMode.OnPropertyChanged);
            this.SemiAutoOptionalStopTextBox.DataBindings.Add("Text", config, "SemiAutoPrgOptionalStop", true, DataSourceUpdateMode.OnPropertyChanged);
            this.EditOptionalStopTextBox.DataBindings.Add("Text", config, "EditPrgOptionalStop", true, DataSourceUpdateMode.OnPropertyChanged);

            this.AutoPrgCompletedTextBox.DataBindings.Add("Text", config, "AutoPrgCompleted", true, DataSourceUpdateMode.OnPropertyChanged);
            this.ManualPrgCompletedTextBox.DataBindings.Add("Text", config, "ManualPrgCompleted", true, DataSourceUpdateMode.OnPropertyChanged);
            this.MDIPrgCompletedTextBox.DataBindings.Add("Text", config, "MDIPrgCompleted", true, DataSourceUpdateMode.OnPropertyChanged);
            this.SemiAutoPrgCompletedTextBox.DataBindings.Add("Text", config, "SemiAutoPrgCompleted", true, DataSourceUpdateMode.OnPropertyChanged);
            this.EditPrgCompletedTextBox.DataBindings.Add("Text", config, "EditPrgCompleted", true, DataSourceUpdateMode.OnPropertyChanged);
        }

        /// <summary>
        /// Enables or disables the 32 cells in the Manual, MDI, Semi Auto and Edit columns, four
        /// per row across all eight rows. The Auto column and the spindle name box are left as they
        /// are. For example, value true disables ManualReadyTextBox but leaves AutoReadyTextBox
        /// editable. Bindings are not changed, so config values behind disabled cells are kept.
        /// </summary>
        private void UpdateControllerModeMissing(bool value)
        {
            foreach (Control c in new List<Control>{
                this.ManualReadyTextBox,
                this.MDIReadyTextBox,
                this.SemiAutoReadyTextBox,
                this.EditReadyTextBox,
                this.ManualActiveTextBox,
                this.MDIActiveTextBox,
                this.SemiAutoActiveTextBox,
                this.EditActiveTextBox,
                this.ManualInterruptedTextBox,
                this.MDIInterruptedTextBox,
                this.SemiAutoInterruptedTextBox,
                this.EditInterruptedTextBox,
                this.ManualStoppedTextBox,
                this.MDIStoppedTextBox,
                this.SemiAutoStoppedTextBox,
                this.EditStoppedTextBox,
                this.ManualFeedHoldTextBox,
                this.MDIFeedHoldTextBox,
                this.SemiAutoFeedHoldTextBox,
                this.EditFeedHoldTextBox,
                this.ManualPrgStoppedTextBox,
                this.MDIPrgStoppedTextBox,
                this.SemiAutoPrgStoppedTextBox,
                this.EditPrgStoppedTextBox,
                this.ManualOptionalStopTextBox,
                this.MDIOptionalStopTextBox,
                this.SemiAutoOptionalStopTextBox,
                this.EditOptionalStopTextBox,
                this.ManualPrgCompletedTextBox,
                this.MDIPrgCompletedTextBox,
                this.SemiAutoPrgCompletedTextBox,
                this.EditPrgCompletedTextBox,
            })
            {
                c.Enabled = !value;
            }
        }

        /// <summary>
        /// Attached to every grid cell in SetupHighlightTextBox. It ignores which cell and which
        /// property changed and only raises SettingsChanged.
        /// </summary>
        private void AnyTextBox_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// The spindle name box is a plain TextBox, which has no PropertyChanged event, so KeyPress
        /// is used instead. KeyPress fires before the character is applied, so handlers run before
        /// the binding writes that keystroke to config. Keys that raise no KeyPress, such as
        /// Delete, produce no notification.
        /// </summary>
        private void SpindleNameTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// base.Dispose disposes the child controls, including the table panel and every box and
        /// label. components is disposed only when it is not null.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Applies the settings shared by every grid cell and subscribes the cell to
        /// AnyTextBox_PropertyChanged, which is how grid edits reach SettingsChanged. The cell
        /// docks to Fill, so the table layout decides its final bounds and the location and size
        /// passed here are only starting values. Calling this twice on the same box would subscribe
        /// the handler twice and raise SettingsChanged twice per change.
        /// </summary>
        private void SetupHighlightTextBox(HighlightTextBox textBox, string name, int x, int y, int width, int tabIndex)
        {
            textBox.AutoHighlightColor = System.Drawing.Color.Blue;
            textBox.Dock = DockStyle.Fill;
            textBox.Location = new System.Drawing.Point(x, y);
            // A 6-pixel margin on every side keeps neighbouring cells apart. With the 38-pixel
            // height set below, the cell needs 38 + 12 = 50 pixels of row height, which matches
            // the label height in SetupLabel.
            textBox.Margin = new Padding(6, 6, 6, 6);
            textBox.Multiline = false;
            textBox.Name = name;
            textBox.Size = new System.Drawing.Size(width, 38);
            textBox.TabIndex = tabIndex;
            textBox.PropertyChanged += new PropertyChangedEventHandler(this.AnyTextBox_PropertyChanged);
        }

        /// <summary>
        /// Configures a header label that fills its table cell, with a 6-pixel margin on the left
        /// and right only and a height of 50 pixels. The alignment argument centres the column
        /// headers and right-aligns the row headers.
        /// </summary>
        private void SetupLabel(Label label, string name, string text, int x, int y, int width, int tabIndex, System.Drawing.ContentAlignment alignment)
        {
            label.Dock = DockStyle.Fill;
            label.Location = new System.Drawing.Point(x, y);
            label.Margin = new Padding(6, 0, 6, 0);
            label.Name = name;
            label.Size = new System.Drawing.Size(width, 50);
            label.TabIndex = tabIndex;
            label.Text = text;
            label.TextAlign = alignment;
        }

        /// <summary>
        /// Creates every control, places them in a 6-column, 11-row TableLayoutPanel and wires
        /// their events. Column 0 is fixed at 250 pixels for row headers, and columns 1 to 5 take
        /// 20 percent each. Row 0 holds the spindle name, whose box spans columns 1 to 3; row 1
        /// holds the mode headers and rows 2 to 9 the states. Tab indexes run by row, but the
        /// Stopped row gets 56 to 60, so Tab reaches it after Program Completed. Layout is
        /// suspended while controls are added and performed once at the end.
        /// </summary>
        private void InitializeComponent()
        {
            this.tableLayoutPanel1 = new TableLayoutPanel();
            this.SpindleNameTextBox = new TextBox();
            this.SpindleNameLabel = new Label();
            this.label5 = new Label();
            this.label6 = new Label();
            this.label7 = new Label();
            this.label8 = new Label();
            this.label9 = new Label();
            this.label11 = new Label();
            this.label12 = new Label();
            this.label13 = new Label();
            this.label14 = new Label();
            this.label15 = new Label();
            this.label16 = new Label();
            this.label17 = new Label();
            this.AutoReadyTextBox = new HighlightTextBox();
            this.ManualReadyTextBox = new HighlightTextBox();
            this.MDIReadyTextBox = new HighlightTextBox();
            this.SemiAutoReadyTextBox = new HighlightTextBox();
            this.EditReadyTextBox = new HighlightTextBox();
            this.AutoActiveTextBox = new HighlightTextBox();
            this.ManualActiveTextBox = new HighlightTextBox();
            this.MDIActiveTextBox = new HighlightTextBox();
            this.SemiAutoActiveTextBox = new HighlightTextBox();
            this.EditActiveTextBox = new HighlightTextBox();
            this.AutoInterruptedTextBox = new HighlightTextBox();
            this.ManualInterruptedTextBox = new HighlightTextBox();
            this.MDIInterruptedTextBox = new HighlightTextBox();
            this.SemiAutoInterruptedTextBox = new HighlightTextBox();
            this.EditInterruptedTextBox = new HighlightTextBox();
            this.AutoFeedHoldTextBox = new HighlightTextBox();
            this.ManualFeedHoldTextBox = new HighlightTextBox();
            this.MDIFeedHoldTextBox = new HighlightTextBox();
            this.SemiAutoFeedHoldTextBox = new HighlightTextBox();
            this.EditFeedHoldTextBox = new HighlightTextBox();
            this.AutoPrgStoppedTextBox = new HighlightTextBox();
            this.ManualPrgStoppedTextBox = new HighlightTextBox();
            this.MDIPrgStoppedTextBox = new HighlightTextBox();
            this.SemiAutoPrgStoppedTextBox = new HighlightTextBox();
            this.EditPrgStoppedTextBox = new HighlightTextBox();
            this.AutoOptionalStopTextBox = new HighlightTextBox();
            this.ManualOptionalStopTextBox = new HighlightTextBox();
            this.MDIOptionalStopTextBox = new HighlightTextBox();
            this.SemiAutoOptionalStopTextBox = new HighlightTextBox();
            this.EditOptionalStopTextBox = new HighlightTextBox();
            this.AutoPrgCompletedTextBox = new HighlightTextBox();
            this.ManualPrgCompletedTextBox = new HighlightTextBox();
            this.MDIPrgCompletedTextBox = new HighlightTextBox();
            this.SemiAutoPrgCompletedTextBox = new HighlightTextBox();
            this.EditPrgCompletedTextBox = new HighlightTextBox();
            this.label18 = new Label();
            this.AutoStoppedTextBox = new HighlightTextBox();
            this.ManualStoppedTextBox = new HighlightTextBox();
            this.MDIStoppedTextBox = new HighlightTextBox();
            this.SemiAutoStoppedTextBox = new HighlightTextBox();
            this.EditStoppedTextBox = new HighlightTextBox();
            this.tableLayoutPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.ColumnCount = 6;
            this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 250F));
            this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 20F));
            this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 20F));
            this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 20F));
            this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 20F));
            this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 20F));
            this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 20F));
            this.tableLayoutPanel1.Controls.Add(this.SpindleNameTextBox, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.SpindleNameLabel, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.label5, 1, 1);
            this.tableLayoutPanel1.Controls.Add(this.label6, 2, 1);
            this.tableLayoutPanel1.Controls.Add(this.label7, 3, 1);
            this.tableLayoutPanel1.Controls.Add(this.label8, 4, 1);
            this.tableLayoutPanel1.Controls.Add(this.label9, 5, 1);
            this.tableLayoutPanel1.Controls.Add(this.label11, 0, 2);
            this.tableLayoutPanel1.Controls.Add(this.label12, 0, 3);
            this.tableLayoutPanel1.Controls.Add(this.label13, 0, 4);
            this.tableLayoutPanel1.Controls.Add(this.label14, 0, 6);
            this.tableLayoutPanel1.Controls.Add(this.label15, 0, 7);
            this.tableLayoutPanel1.Controls.Add(this.label16, 0, 8);
            this.tableLayoutPanel1.Controls.Add(this.label17, 0, 9);
            this.tableLayoutPanel1.Controls.Add(this.AutoReadyTextBox, 1, 2);
            this.tableLayoutPanel1.Controls.Add(this.ManualReadyTextBox, 2, 2);
            this.tableLayoutPanel1.Controls.Add(this.MDIReadyTextBox, 3, 2);
            this.tableLayoutPanel1.Controls.Add(this.SemiAutoReadyTextBox, 4, 2);
            this.tableLayoutPanel1.Controls.Add(this.EditReadyTextBox, 5, 2);
            this.tableLayoutPanel1.Controls.Add(this.AutoActiveTextBox, 1, 3);
            this.tableLayoutPanel1.Controls.Add(this.ManualActiveTextBox, 2, 3);
            this.tableLayoutPanel1.Controls.Add(this.MDIActiveTextBox, 3, 3);
            this.tableLayoutPanel1.Controls.Add(this.SemiAutoActiveTextBox, 4, 3);
            this.tableLayoutPanel1.Controls.Add(this.EditActiveTextBox, 5, 3);
            this.tableLayoutPanel1.Controls.Add(this.AutoInterruptedTextBox, 1, 4);
            this.tableLayoutPanel1.Controls.Add(this.ManualInterruptedTextBox, 2, 4);
            this.tableLayoutPanel1.Controls.Add(this.MDIInterruptedTextBox, 3, 4);
            this.tableLayoutPanel1.Controls.Add(this.SemiAutoInterruptedTextBox, 4, 4);
            this.tableLayoutPanel1.Controls.Add(this.EditInterruptedTextBox, 5, 4);
            this.tableLayoutPanel1.Controls.Add(this.AutoFeedHoldTextBox, 1, 6);
            this.tableLayoutPanel1.Controls.Add(this.ManualFeedHoldTextBox, 2, 6);
            this.tableLayoutPanel1.Controls.Add(this.MDIFeedHoldTextBox, 3, 6);
            this.tableLayoutPanel1.Controls.Add(this.SemiAutoFeedHoldTextBox, 4, 6);
            this.tableLayoutPanel1.Controls.Add(this.EditFeedHoldTextBox, 5, 6);
            this.tableLayoutPanel1.Controls.Add(this.AutoPrgStoppedTextBox, 1, 7);
            this.tableLayoutPanel1.Controls.Add(this.ManualPrgStoppedTextBox, 2, 7);
            this.tableLayoutPanel1.Controls.Add(this.MDIPrgStoppedTextBox, 3, 7);
            this.tableLayoutPanel1.Controls.Add(this.SemiAutoPrgStoppedTextBox, 4, 7);
            this.tableLayoutPanel1.Controls.Add(this.EditPrgStoppedTextBox, 5, 7);
            this.tableLayoutPanel1.Controls.Add(this.AutoOptionalStopTextBox, 1, 8);
            this.tableLayoutPanel1.Controls.Add(this.ManualOptionalStopTextBox, 2, 8);
            this.tableLayoutPanel1.Controls.Add(this.MDIOptionalStopTextBox, 3, 8);
            this.tableLayoutPanel1.Controls.Add(this.SemiAutoOptionalStopTextBox, 4, 8);
            this.tableLayoutPanel1.Controls.Add(this.EditOptionalStopTextBox, 5, 8);
            this.tableLayoutPanel1.Controls.Add(this.AutoPrgCompletedTextBox, 1, 9);
            this.tableLayoutPanel1.Controls.Add(this.ManualPrgCompletedTextBox, 2, 9);
            this.tableLayoutPanel1.Controls.Add(this.MDIPrgCompletedTextBox, 3, 9);
            this.tableLayoutPanel1.Controls.Add(this.SemiAutoPrgCompletedTextBox, 4, 9);
            this.tableLayoutPanel1.Controls.Add(this.EditPrgCompletedTextBox, 5, 9);
            this.tableLayoutPanel1.Controls.Add(this.label18, 0, 5);
            this.tableLayoutPanel1.Controls.Add(this.AutoStoppedTextBox, 1, 5);
            this.tableLayoutPanel1.Controls.Add(this.ManualStoppedTextBox, 2, 5);
            this.tableLayoutPanel1.Controls.Add(this.MDIStoppedTextBox, 3, 5);
            this.tableLayoutPanel1.Controls.Add(this.SemiAutoStoppedTextBox, 4, 5);
            this.tableLayoutPanel1.Controls.Add(this.EditStoppedTextBox, 5, 5);
            this.tableLayoutPanel1.Dock = DockStyle.Fill;
            this.tableLayoutPanel1.Location = new System.Drawing.Point(0, 0);
            this.tableLayoutPanel1.Margin = new Padding(0);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 11;
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 50F));
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Absolute, 38F));
            this.tableLayoutPanel1.Size = new System.Drawing.Size(1192, 681);
            this.tableLayoutPanel1.TabIndex = 2;
            // 
            // SpindleNameTextBox
            // 
            this.tableLayoutPanel1.SetColumnSpan(this.SpindleNameTextBox, 3);
            this.SpindleNameTextBox.Dock = DockStyle.Fill;
            this.SpindleNameTextBox.Location = new System.Drawing.Point(256, 6);
            this.SpindleNameTextBox.Margin = new Padding(6, 6, 6, 6);
            this.SpindleNameTextBox.Name = "SpindleNameTextBox";
            this.SpindleNameTextBox.Size = new System.Drawing.Size(552, 31);
            this.SpindleNameTextBox.TabIndex = 63;
            this.SpindleNameTextBox.KeyPress += new KeyPressEventHandler(this.SpindleNameTextBox_KeyPress);
            // 
            // SpindleNameLabel
            // 
            this.SpindleNameLabel.AutoSize = true;
            this.SpindleNameLabel.Dock = DockStyle.Fill;
            this.SpindleNameLabel.Location = new System.Drawing.Point(6, 0);
            this.SpindleNameLabel.Margin = new Padding(6, 0, 6, 0);
            this.SpindleNameLabel.Name = "SpindleNameLabel";
            this.SpindleNameLabel.Size = new System.Drawing.Size(238, 43);
            this.SpindleNameLabel.TabIndex = 62;
            this.SpindleNameLabel.Text = "Direction dataItemId:";
            this.SpindleNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // column and row headers
            // 
            SetupLabel(this.label5, "label5", "Auto", 256, 43, 176, 0, System.Drawing.ContentAlignment.MiddleCenter);
            SetupLabel(this.label6, "label6", "Manual", 444, 43, 176, 1, System.Drawing.ContentAlignment.MiddleCenter);
            SetupLabel(this.label7, "label7", "MDI", 632, 43, 176, 2, System.Drawing.ContentAlignment.MiddleCenter);
            SetupLabel(this.label8, "label8", "Semi Auto", 820, 43, 176, 3, System.Drawing.ContentAlignment.MiddleCenter);
            SetupLabel(this.label9, "label9", "Edit", 1008, 43, 178, 4, System.Drawing.ContentAlignment.MiddleCenter);
            SetupLabel(this.label11, "label11", "Ready", 6, 93, 238, 6, System.Drawing.ContentAlignment.MiddleRight);
            SetupLabel(this.label12, "label12", "Active", 6, 143, 238, 7, System.Drawing.ContentAlignment.MiddleRight);
            SetupLabel(this.label13, "label13", "Interrupted", 6, 193, 238, 8, System.Drawing.ContentAlignment.MiddleRight);
            SetupLabel(this.label14, "label14", "Feed Hold", 6, 293, 238, 9, System.Drawing.ContentAlignment.MiddleRight);
            SetupLabel(this.label15, "label15", "Program Stopped", 6, 343, 238, 10, System.Drawing.ContentAlignment.MiddleRight);
            SetupLabel(this.label16, "label16", "Optional Stop", 6, 393, 238, 11, System.Drawing.ContentAlignment.MiddleRight);
            SetupLabel(this.label17, "label17", "Program Completed", 6, 443, 238, 12, System.Drawing.ContentAlignment.MiddleRight);
            // 
            // Ready row
            // 
            SetupHighlightTextBox(this.AutoReadyTextBox, "AutoReadyTextBox", 256, 99, 176, 13);
            SetupHighlightTextBox(this.ManualReadyTextBox, "ManualReadyTextBox", 444, 99, 176, 14);
            SetupHighlightTextBox(this.MDIReadyTextBox, "MDIReadyTextBox", 632, 99, 176, 15);
            SetupHighlightTextBox(this.SemiAutoReadyTextBox, "SemiAutoReadyTextBox", 820, 99, 176, 16);
            SetupHighlightTextBox(this.EditReadyTextBox, "EditReadyTextBox", 1008, 99, 178, 17);
            // 
            // Active row
            // 
            SetupHighlightTextBox(this.AutoActiveTextBox, "AutoActiveTextBox", 256, 149, 176, 19);
            SetupHighlightTextBox(this.ManualActiveTextBox, "ManualActiveTextBox", 444, 149, 176, 20);
            SetupHighlightTextBox(this.MDIActiveTextBox, "MDIActiveTextBox", 632, 149, 176, 21);
            SetupHighlightTextBox(this.SemiAutoActiveTextBox, "SemiAutoActiveTextBox", 820, 149, 176, 22);
            SetupHighlightTextBox(this.EditActiveTextBox, "EditActiveTextBox", 1008, 149, 178, 23);
            // 
            // Interrupted row
            // 
            SetupHighlightTextBox(this.AutoInterruptedTextBox, "AutoInterruptedTextBox", 256, 199, 176, 25);
            SetupHighlightTextBox(this.ManualInterruptedTextBox, "ManualInterruptedTextBox", 444, 199, 176, 26);
            SetupHighlightTextBox(this.MDIInterruptedTextBox, "MDIInterruptedTextBox", 632, 199, 176, 27);
            SetupHighlightTextBox(this.SemiAutoInterruptedTextBox, "SemiAutoInterruptedTextBox", 820, 199, 176, 28);
            SetupHighlightTextBox(this.EditInterruptedTextBox, "EditInterruptedTextBox", 1008, 199, 178, 29);
            // 
            // Feed Hold row
            // 
            SetupHighlightTextBox(this.AutoFeedHoldTextBox, "AutoFeedHoldTextBox", 256, 299, 176, 31);
            SetupHighlightTextBox(this.ManualFeedHoldTextBox, "ManualFeedHoldTextBox", 444, 299, 176, 32);
            SetupHighlightTextBox(this.MDIFeedHoldTextBox, "MDIFeedHoldTextBox", 632, 299, 176, 33);
            SetupHighlightTextBox(this.SemiAutoFeedHoldTextBox, "SemiAutoFeedHoldTextBox", 820, 299, 176, 34);
            SetupHighlightTextBox(this.EditFeedHoldTextBox, "EditFeedHoldTextBox", 1008, 299, 178, 35);
            // 
            // Program Stopped row
            // 
            SetupHighlightTextBox(this.AutoPrgStoppedTextBox, "AutoPrgStoppedTextBox", 256, 349, 176, 37);
            SetupHighlightTextBox(this.ManualPrgStoppedTextBox, "ManualPrgStoppedTextBox", 444, 349, 176, 38);
            SetupHighlightTextBox(this.MDIPrgStoppedTextBox, "MDIPrgStoppedTextBox", 632, 349, 176, 39);
            SetupHighlightTextBox(this.SemiAutoPrgStoppedTextBox, "SemiAutoPrgStoppedTextBox", 820, 349, 176, 40);
            SetupHighlightTextBox(this.EditPrgStoppedTextBox, "EditPrgStoppedTextBox", 1008, 349, 178, 41);
            // 
            // Optional Stop row
            // 
            SetupHighlightTextBox(this.AutoOptionalStopTextBox, "AutoOptionalStopTextBox", 256, 399, 176, 43);
            SetupHighlightTextBox(this.ManualOptionalStopTextBox, "ManualOptionalStopTextBox", 444, 399, 176, 44);
            SetupHighlightTextBox(this.MDIOptionalStopTextBox, "MDIOptionalStopTextBox", 632, 399, 176, 45);
            SetupHighlightTextBox(this.SemiAutoOptionalStopTextBox, "SemiAutoOptionalStopTextBox", 820, 399, 176, 46);
            SetupHighlightTextBox(this.EditOptionalStopTextBox, "EditOptionalStopTextBox", 1008, 399, 178, 47);
            // 
            // Program Completed row
            // 
            SetupHighlightTextBox(this.AutoPrgCompletedTextBox, "AutoPrgCompletedTextBox", 256, 449, 176, 49);
            SetupHighlightTextBox(this.ManualPrgCompletedTextBox, "ManualPrgCompletedTextBox", 444, 449, 176, 50);
            SetupHighlightTextBox(this.MDIPrgCompletedTextBox, "MDIPrgCompletedTextBox", 632, 449, 176, 51);
            SetupHighlightTextBox(this.SemiAutoPrgCompletedTextBox, "SemiAutoPrgCompletedTextBox", 820, 449, 176, 52);
            SetupHighlightTextBox(this.EditPrgCompletedTextBox, "EditPrgCompletedTextBox", 1008, 449, 178, 53);
            // 
            // label18
            // 
            this.label18.AutoSize = true;
            SetupLabel(this.label18, "label18", "Stopped", 6, 243, 238, 55, System.Drawing.ContentAlignment.MiddleRight);
            // 
            // Stopped row
            // 
            SetupHighlightTextBox(this.AutoStoppedTextBox, "AutoStoppedTextBox", 256, 249, 176, 56);
            SetupHighlightTextBox(this.ManualStoppedTextBox, "ManualStoppedTextBox", 444, 249, 176, 57);
            SetupHighlightTextBox(this.MDIStoppedTextBox, "MDIStoppedTextBox", 632, 249, 176, 58);
            SetupHighlightTextBox(this.SemiAutoStoppedTextBox, "SemiAutoStoppedTextBox", 820, 249, 176, 59);
            SetupHighlightTextBox(this.EditStoppedTextBox, "EditStoppedTextBox", 1008, 249, 178, 60);
            // 
            // MTConnect1_4SpindleGridControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(12F, 25F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.Controls.Add(this.tableLayoutPanel1);
            this.Margin = new Padding(6, 6, 6, 6);
            this.Name = "MTConnect1_4SpindleGridControl";
            this.Size = new System.Drawing.Size(1192, 681);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.ResumeLayout(false);
        }
    }
}
