/*
 * Edits an MTConnectMachineConfig held in m_Config through Windows Forms data binding, with one
 * tab of controls per area and a grid of text boxes for each MTConnect version. A Bind method
 * copies config values into its controls and then attaches bindings that write edits back to the
 * config. Each Clear method removes the bindings from a group of controls. Adding a binding for a
 * control property that is already bound throws ArgumentException, so the matching Clear must run
 * before a group is bound again. m_Config must be set before any Bind method runs, because each
 * one dereferences it.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;

namespace MTConnectComponent.GUIComponents
{
    /// <summary>
    /// Summary description for MTConnectConfigSetupControl.
    /// </summary>
    public partial class MTConnectConfigSetupControl : UserControl, IConfigControl
    {
        #region Member Variables
        #region Events
        /// <summary>
        /// Private event field, so only code inside this class can add handlers to it or raise it.
        /// </summary>
        private event EventHandler m_UnderlyingSettingsChanged;
        #endregion

        /// <summary>
        /// The configuration object that every binding in this control reads from and writes to;
        /// the bind methods use it without a null check.
        /// </summary>
        private MTConnectMachineConfig m_Config;
        private bool m_SettingsChangeEventEnabledFlag;

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private IContainer components;

        /// <summary>
        /// All controls from here down are created and laid out by InitializeComponent; the 1_1 and
        /// 1_2 suffixes group the text boxes that make up each version's grid.
        /// </summary>
        private ToolTip ToolTips;
        private TabControl ConfigTabControl;
        private TabPage MachineConnectionTabPage;
        private TabPage MachineStatusTabPage;
        private TableLayoutPanel MachineConnectionTableLayoutPanel;
        private Label MachineURLLabel;
        private PingAddressBox MachineURLAddressTextBox;
        private TableLayoutPanel MachineStatusTableLayoutPanel;
        private TabPage CountersTabPage;
        private CountersControl MTConnectCountersControl;
        private MachineStatusControl MTConnectMachineStatusControl;
        private ConnectionMachineStatusControl MTConnectConnectionMachineStatusControl;
        private TabPage SpindleFeedRapidTabPage;
        private SpindleFeedRapidControl MTConnectSpindleFeedRapidControl;
        private Label PathLabel;
        private TextBox PathTextBox;
        private CheckBox ControllerModeMissingEnabledCheckBox;
        private DynamicPanel VersionDynamicPanel;
        private TabPage Version1_1TabPage;
        private TableLayoutPanel Version1_1TableLayoutPanel;
        private TabPage Version1_2TabPage;
        private TabPage Version1_4TabPage;
        /// <summary>
        /// The 1.1 grid has four columns (Auto, Manual, MDI, SemiAuto) and four rows (Ready,
        /// Active, Interrupted, Stopped), for sixteen boxes; Bind1_1Controls maps each box to the
        /// Grid1_1Config property of the same name.
        /// </summary>
        private HighlightTextBox ManualReady1_1TextBox;
        private HighlightTextBox AutoReady1_1TextBox;
        private Label Ready1_1Label;
        private Label SemiAuto1_1Label;
        private Label MDI1_1Label;
        private Label Manual1_1Label;
        private Label Auto1_1Label;
        private HighlightTextBox MDIReady1_1TextBox;
        private HighlightTextBox SemiAutoActive1_1TextBox;
        private HighlightTextBox MDIActive1_1TextBox;
        private HighlightTextBox ManualActive1_1TextBox;
        private HighlightTextBox AutoActive1_1TextBox;
        private Label Active1_1Label;
        private HighlightTextBox SemiAutoReady1_1TextBox;
        private HighlightTextBox SemiAutoInterrupted1_1TextBox;
        private HighlightTextBox MDIInterrupted1_1TextBox;
        private HighlightTextBox ManualInterrupted1_1TextBox;
        private HighlightTextBox AutoInterrupted1_1TextBox;
        private Label Interrupted1_1Label;
        private HighlightTextBox SemiAutoStopped1_1TextBox;
        private HighlightTextBox MDIStopped1_1TextBox;
        private HighlightTextBox ManualStopped1_1TextBox;
        private HighlightTextBox AutoStopped1_1TextBox;
        private Label StoppedLabel;
        /// <summary>
        /// The 1.2 grid adds a FeedHold column to the 1.1 layout, giving twenty boxes in five
        /// columns by four rows.
        /// </summary>
        private TableLayoutPanel Version1_2TableLayoutPanel;
        private Label Auto1_2Label;
        private Label Manual1_2Label;
        private Label MDI1_2Label;
        private Label SemiAuto1_2Label;
        private Label FeedHold1_2Label;
        private Label Ready1_2Label;
        private Label Active1_2Label;
        private Label Interrupted1_2Label;
        private Label Stopped1_2Label;
        private HighlightTextBox AutoReady1_2TextBox;
        private HighlightTextBox ManualReady1_2TextBox;
        private HighlightTextBox MDIReady1_2TextBox;
        private HighlightTextBox SemiAutoReady1_2TextBox;
        private HighlightTextBox FeedHoldReady1_2TextBox;
        private HighlightTextBox AutoActive1_2TextBox;
        private HighlightTextBox ManualActive1_2TextBox;
        private HighlightTextBox MDIActive1_2TextBox;
        private HighlightTextBox SemiAutoActive1_2TextBox;
        private HighlightTextBox FeedHoldActive1_2TextBox;
        private HighlightTextBox AutoInterrupted1_2TextBox;
        private HighlightTextBox ManualInterrupted1_2TextBox;
        private HighlightTextBox MDIInterrupted1_2TextBox;
        private HighlightTextBox SemiAutoInterrupted1_2TextBox;
        private HighlightTextBox FeedHoldInterrupted1_2TextBox;
        private HighlightTextBox AutoStopped1_2TextBox;
        private HighlightTextBox ManualStopped1_2TextBox;
        private HighlightTextBox MDIStopped1_2TextBox;
        private HighlightTextBox SemiAutoStopped1_2TextBox;
        private HighlightTextBox FeedHoldStopped1_2TextBox;
        private Label MTConnectVersionLabel;
        private ComboBox VersionSelectComboBox;
        private TabPage Tag1To10TabPage;
        private TabPage Tag11To20TabPage;
        private TabPage Threshold1To10TabPage;
        private TabPage Threshold11To20TabPage;
        private TagControl Tag1To10Control;
        private TagControl Tag11To20Control;
        private TagThresholdControl TagThreshold1To10Control;
        private TagThresholdControl TagThreshold11To20Control;
        private Button BrowseMachineButton;
        private HighlightTextBox predatorRichTextBox1;
        private HighlightTextBox predatorRichTextBox3;
        private HighlightTextBox predatorRichTextBox5;
        private Label SpindleStyleLabel;
        private ComboBox SpindleHandlingStyleComboBox;
        private TabPage MTConnect1_4Spindle2StatusTabPage;
        private TabPage MTConnect1_4Spindle3StatusTabPage;
        private TabPage MTConnect1_4Spindle4StatusTabPage;
        private TabPage MTConnect1_4Spindle5StatusTabPage;
        private MTConnect1_4SpindleGridControl MTConnect1_4GridControl;
        private MTConnect1_4SpindleGridControl MTConnect1_4Spindle2GridControl;
        private MTConnect1_4SpindleGridControl MTConnect1_4Spindle3GridControl;
        private MTConnect1_4SpindleGridControl MTConnect1_4Spindle4GridControl;
        private MTConnect1_4SpindleGridControl MTConnect1_4Spindle5GridControl;
        private TabPage Tags21To30TabPage;
        private TabPage Tag31To40TabPage;
        private TabPage Tag41To50TabPage;
        private TabPage Threshold21To30TabPage;
        private TabPage Threshold31To40TabPage;
        private TabPage Threshold41To50TabPage;
        private TagControl Tag21To30Control;
        private TagControl Tag31To40Control;
        private TagControl Tag41To50Control;
        private TagThresholdControl TagThreshold21To30Control;
        private TagThresholdControl TagThreshold31To40Control;
        private TagThresholdControl TagThreshold41To50Control;
        private PollTimersControl MTConnectPollTimersControl;
        private TabPage Version1_3TabPage;
        private TabPage MTConnect1_3Spindle2StatusTabPage;
        private MTConnect1_3SpindleGridControl MTConnect1_3Spindle2GridControl;
        private TabPage MTConnect1_3Spindle3StatusTabPage;
        private MTConnect1_3SpindleGridControl MTConnect1_3Spindle3GridControl;
        private TabPage MTConnect1_3Spindle4StatusTabPage;
        private MTConnect1_3SpindleGridControl MTConnect1_3Spindle4GridControl;
        private TabPage MTConnect1_3Spindle5StatusTabPage;
        private MTConnect1_3SpindleGridControl MTConnect1_3Spindle5GridControl;
        private MTConnect1_3SpindleGridControl MTConnect1_3GridControl;
        #endregion

        #region Constructor
        /// <summary>
        /// Only builds the controls; no config is attached and no bindings exist until a Bind
        /// method runs.
        /// </summary>
        public MTConnectConfigSetupControl()
        {
            // This call is required by the Windows.Forms Designer.
            InitializeComponent();
        }
        #endregion

        /// <summary>
        /// Format handler that inverts a bound bool before it reaches the control, so
        /// ControllerModeMissingEnabled true becomes Enabled false; unboxing throws if the value is
        /// null or not a bool.
        /// </summary>
        private void SwitchBool(object sender, System.Windows.Forms.ConvertEventArgs e)
        {
            e.Value = !(bool) e.Value;
        }

        /// <summary>
        /// Removes every binding this control adds, both on the connection tab and in all version
        /// grids, leaving the controls free to be bound to a new or reloaded config.
        /// </summary>
        void ClearBindings()
        {
            MachineURLAddressTextBox.DataBindings.Clear();
            PathTextBox.DataBindings.Clear();
            ControllerModeMissingEnabledCheckBox.DataBindings.Clear(); 
            ClearVersionBindings();
        }

        /// <summary>
        /// Clears all four versions regardless of which one is bound, so no binding from a
        /// previously selected version is left behind.
        /// </summary>
        void ClearVersionBindings()
        {
            Clear1_1Bindings();
            Clear1_2Bindings();
            Clear1_3Bindings();
            Clear1_4Bindings();
        }

        /// <summary>
        /// DataBindings.Clear removes every binding on a box, including the Enabled bindings added
        /// through BindEnableToControllerModeMissingEnabled, so after this call both the Text and
        /// the Enabled bindings must be added again.
        /// </summary>
        void Clear1_1Bindings()
        {
            AutoReady1_1TextBox.DataBindings.Clear();
            ManualReady1_1TextBox.DataBindings.Clear();
            MDIReady1_1TextBox.DataBindings.Clear();
            SemiAutoReady1_1TextBox.DataBindings.Clear();

            AutoActive1_1TextBox.DataBindings.Clear();
            ManualActive1_1TextBox.DataBindings.Clear();
            MDIActive1_1TextBox.DataBindings.Clear();
            SemiAutoActive1_1TextBox.DataBindings.Clear();

            AutoInterrupted1_1TextBox.DataBindings.Clear();
            ManualInterrupted1_1TextBox.DataBindings.Clear();
            MDIInterrupted1_1TextBox.DataBindings.Clear();
            SemiAutoInterrupted1_1TextBox.DataBindings.Clear();

            AutoStopped1_1TextBox.DataBindings.Clear();
            ManualStopped1_1TextBox.DataBindings.Clear();
            MDIStopped1_1TextBox.DataBindings.Clear();
            SemiAutoStopped1_1TextBox.DataBindings.Clear();
        }

        /// <summary>
        /// Same pattern as the 1.1 clear, with the FeedHold column included, covering twenty boxes.
        /// </summary>
        void Clear1_2Bindings()
        {
            AutoReady1_2TextBox.DataBindings.Clear();
            ManualReady1_2TextBox.DataBindings.Clear();
            MDIReady1_2TextBox.DataBindings.Clear();
            SemiAutoReady1_2TextBox.DataBindings.Clear();
            FeedHoldReady1_2TextBox.DataBindings.Clear();

            AutoActive1_2TextBox.DataBindings.Clear();
            ManualActive1_2TextBox.DataBindings.Clear();
            MDIActive1_2TextBox.DataBindings.Clear();
            SemiAutoActive1_2TextBox.DataBindings.Clear();
            FeedHoldActive1_2TextBox.DataBindings.Clear();

            AutoInterrupted1_2TextBox.DataBindings.Clear();
            ManualInterrupted1_2TextBox.DataBindings.Clear();
            MDIInterrupted1_2TextBox.DataBindings.Clear();
            SemiAutoInterrupted1_2TextBox.DataBindings.Clear();
            FeedHoldInterrupted1_2TextBox.DataBindings.Clear();

            AutoStopped1_2TextBox.DataBindings.Clear();
            ManualStopped1_2TextBox.DataBindings.Clear();
            MDIStopped1_2TextBox.DataBindings.Clear();
            SemiAutoStopped1_2TextBox.DataBindings.Clear();
            FeedHoldStopped1_2TextBox.DataBindings.Clear();
        }

        /// <summary>
        /// Versions 1.3 and 1.4 share the single spindle handling combo box, so this clear and the
        /// 1.4 clear act on the same control; clearing an already empty collection does nothing, so
        /// calling both in turn is harmless.
        /// </summary>
        void Clear1_3Bindings()
        {
            SpindleHandlingStyleComboBox.DataBindings.Clear();
        }

        /// <summary>
        /// Same control as the 1.3 clear; see Clear1_3Bindings.
        /// </summary>
        void Clear1_4Bindings()
        {
            SpindleHandlingStyleComboBox.DataBindings.Clear();
        }

        /// <summary>
        /// Gives every control in the list an Enabled state that is the inverse of
        /// ControllerModeMissingEnabled. Enabled is first set directly so the controls match the
        /// flag at once, and a one-way binding then keeps them in step when the flag changes. No
        /// control in the list may already have an Enabled binding, or adding this one throws.
        /// </summary>
        void BindEnableToControllerModeMissingEnabled( List<Control> controlsToBind )
        {
            foreach (Control controlToBind in controlsToBind)
            {
                controlToBind.Enabled = !m_Config.ControllerModeMissingEnabled;
                // formattingEnabled must be true, or the Format handler below is never raised and
                // Enabled would follow the flag uninverted.
                // One-way: only the check box writes ControllerModeMissingEnabled. A dialog that
                // disables the window (the browser) would otherwise write it through these boxes.
                Binding ControllerModeMissingEnabledToControlsBinding = new Binding("Enabled", m_Config, "ControllerModeMissingEnabled", true, DataSourceUpdateMode.Never);
                ControllerModeMissingEnabledToControlsBinding.Format +=new ConvertEventHandler(SwitchBool);
                // A new Binding is made for each control because a single Binding instance can
                // belong to only one control's DataBindings collection.
                controlToBind.DataBindings.Add(ControllerModeMissingEnabledToControlsBinding);
            }
            
        }

        /// <summary>
        /// Sets up the controls for MTConnect 1.1 in a fixed order. It hides the controls that 1.1
        /// does not use, loads the sixteen grid boxes from Grid1_1Config, ties the Enabled state of
        /// the non-Auto columns to the inverse of ControllerModeMissingEnabled, and then attaches
        /// two-way Text bindings. The 1.1 bindings must be cleared first, or the Add calls throw.
        /// </summary>
        void Bind1_1Controls()
        {
            // The spindle handling combo box belongs to the 1.3 and 1.4 setups, as the 1.3 and 1.4
            // clears show, so it is hidden for 1.1.
            SpindleHandlingStyleComboBox.Visible = false;
            // Turns off every optional counter field listed here except PowerState, which is the
            // only one left visible for 1.1.
            MTConnectCountersControl.ShowPalletID = false;
            MTConnectCountersControl.ShowLineLabel = false;
            MTConnectCountersControl.ShowWorkHoldingID = false;
            MTConnectCountersControl.ShowMaterial = false;
            MTConnectCountersControl.ShowMaintenanceID = false;
            MTConnectCountersControl.ShowOperatorID = false;
            MTConnectCountersControl.ShowSetupID = false;
            MTConnectCountersControl.ShowWorking = false;
            MTConnectCountersControl.ShowLoaded = false;
            MTConnectCountersControl.ShowOperating = false;
            MTConnectCountersControl.ShowPowered = false;
            MTConnectCountersControl.ShowOffsetLength = false;
            MTConnectCountersControl.ShowOffsetDiameter = false;
            MTConnectCountersControl.ShowWorkOffset = false;
            MTConnectCountersControl.ShowEndOfPrimaryBar = false;
            MTConnectCountersControl.ShowEndOfAuxiliaryBar = false;
            MTConnectCountersControl.ShowLinePower = false;
            MTConnectCountersControl.ShowControlPower = false;
            MTConnectCountersControl.ShowFunctionalMode = false;
            MTConnectCountersControl.ShowPowerState = true;

            // Copies the current config values into the boxes before any binding exists, so the
            // boxes hold the stored values as soon as this method returns.
            AutoReady1_1TextBox.Text = m_Config.Grid1_1Config.AutoReady;
            ManualReady1_1TextBox.Text = m_Config.Grid1_1Config.ManualReady;
            MDIReady1_1TextBox.Text = m_Config.Grid1_1Config.MDIReady;
            SemiAutoReady1_1TextBox.Text = m_Config.Grid1_1Config.SemiAutoReady;

            AutoActive1_1TextBox.Text = m_Config.Grid1_1Config.AutoActive;
            ManualActive1_1TextBox.Text = m_Config.Grid1_1Config.ManualActive;
            MDIActive1_1TextBox.Text = m_Config.Grid1_1Config.MDIActive;
            SemiAutoActive1_1TextBox.Text = m_Config.Grid1_1Config.SemiAutoActive;

            AutoInterrupted1_1TextBox.Text = m_Config.Grid1_1Config.AutoInterrupted;
            ManualInterrupted1_1TextBox.Text = m_Config.Grid1_1Config.ManualInterrupted;
            MDIInterrupted1_1TextBox.Text = m_Config.Grid1_1Config.MDIInterrupted;
            SemiAutoInterrupted1_1TextBox.Text = m_Config.Grid1_1Config.SemiAutoInterrupted;

            AutoStopped1_1TextBox.Text = m_Config.Grid1_1Config.AutoStopped;
            ManualStopped1_1TextBox.Text = m_Config.Grid1_1Config.ManualStopped;
            MDIStopped1_1TextBox.Text = m_Config.Grid1_1Config.MDIStopped;
            SemiAutoStopped1_1TextBox.Text = m_Config.Grid1_1Config.SemiAutoStopped;

            // The Auto column is left out on purpose. The flag enables or disables only the
            // Manual, MDI and SemiAuto boxes, three modes by four states for twelve controls,
            // while the Auto boxes stay editable. For example, with ControllerModeMissingEnabled
            // true, ManualReady1_1TextBox is disabled but AutoReady1_1TextBox is not.
            List<Control> controlsToBind = new List<Control>() { ManualReady1_1TextBox, MDIReady1_1TextBox, SemiAutoReady1_1TextBox,
                                                                ManualActive1_1TextBox, MDIActive1_1TextBox, SemiAutoActive1_1TextBox,
                                                                ManualInterrupted1_1TextBox, MDIInterrupted1_1TextBox, SemiAutoInterrupted1_1TextBox,
                                                                ManualStopped1_1TextBox, MDIStopped1_1TextBox, SemiAutoStopped1_1TextBox
                                                               };
            BindEnableToControllerModeMissingEnabled(controlsToBind);

            // OnPropertyChanged writes each change to Text back to the config at once, not on
            // validation. Typing into AutoReady1_1TextBox updates Grid1_1Config.AutoReady
            // keystroke by keystroke, and formattingEnabled true lets the binding convert values
            // in both directions.
            AutoReady1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "AutoReady", true, DataSourceUpdateMode.OnPropertyChanged);
            ManualReady1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "ManualReady", true, DataSourceUpdateMode.OnPropertyChanged);
            MDIReady1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "MDIReady", true, DataSourceUpdateMode.OnPropertyChanged);
            SemiAutoReady1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "SemiAutoReady", true, DataSourceUpdateMode.OnPropertyChanged);

            // Active row: the same two-way binding for each of the four columns, each tied to the
            // Grid1_1Config property of the same name.
            AutoActive1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "AutoActive", true, DataSourceUpdateMode.OnPropertyChanged);
            ManualActive1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "ManualActive", true, DataSourceUpdateMode.OnPropertyChanged);
            MDIActive1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "MDIActive", true, DataSourceUpdateMode.OnPropertyChanged);
            SemiAutoActive1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "SemiAutoActive", true, DataSourceUpdateMode.OnPropertyChanged);

            // Interrupted row, bound in the same way. Any property name that does not exist on
            // Grid1_1Config makes Add throw here rather than later.
            AutoInterrupted1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "AutoInterrupted", true, DataSourceUpdateMode.OnPropertyChanged);
            ManualInterrupted1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "ManualInterrupted", true, DataSourceUpdateMode.OnPropertyChanged);
            MDIInterrupted1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "MDIInterrupted", true, DataSourceUpdateMode.OnPropertyChanged);
            SemiAutoInterrupted1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "SemiAutoInterrupted", true, DataSourceUpdateMode.OnPropertyChanged);

            // Stopped row, the last four bindings. After this every 1.1 box carries a Text
            // binding, and the non-Auto boxes also carry the Enabled binding added above.
            AutoStopped1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "AutoStopped", true, DataSourceUpdateMode.OnPropertyChanged);
            ManualStopped1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "ManualStopped", true, DataSourceUpdateMode.OnPropertyChanged);
            MDIStopped1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "MDIStopped", true, DataSourceUpdateMode.OnPropertyChanged);
            SemiAutoStopped1_1TextBox.DataBindings.Add("Text", m_Config.Grid1_1Config, "SemiAutoStopped", true, DataSourceUpdateMode.OnPropertyChanged);
        }
    }
}
