/*
 * Shows a device configuration for editing across tab pages and reports user edits through
 * SettingsChanged. LoadConfiguration first shows or hides tabs for enterprise mode, then builds a
 * SecureSiemensConfiguration from the DeviceConfig. Bind then pushes that configuration's values
 * and sections into the child controls. Every child control's change notification funnels into
 * OnSettingsChanged. m_FireEventsFlag stays false until Bind finishes, so values set by code are
 * not reported as user edits. Changes on the program-override page also refresh the override
 * highlights on the status page.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.CNCService.Plugins.State_Machines;
using Predator.GUI;
using Predator.Policies;

namespace SecureSiemensComponent
{
    public class SecureSiemensConfigControl : UserControl, IConfigControl
    {
        /// <summary>
        /// Configuration built by the latest LoadConfiguration; null until then. The address box
        /// and spindle box write their edits back into its properties.
        /// </summary>
        private SecureSiemensConfiguration m_Config;
        /// <summary>
        /// False from construction until the first Bind completes, and again while each Bind runs;
        /// while false, OnSettingsChanged raises nothing.
        /// </summary>
        private bool m_FireEventsFlag;
        /// <summary>
        /// Backing delegate for SettingsChanged, updated only through the lock-free accessors
        /// below.
        /// </summary>
        private EventHandler SettingsChangedEvent;

        private IContainer components;
        private TabControl ConfigurationTabControl;
        private TabPage MachineConnectionTabPage;
        private TabPage MachineStatusTabPage;
        private TableLayoutPanel MachineConnectionTableLayoutPanel;
        private Label AddressLabel;
        private ConnectionMachineStatusControl SiemensConnectionMachineStatusControl;
        private PingAddressBox IPAddressTextBox;
        private TableLayoutPanel MachineStatusTableLayoutPanel;
        private MachineStatusControl SiemensMachineStatusControl;
        private TabPage SpindleFeedAndRapidTabPage;
        private SpindleFeedRapidControl SiemensSpindleFeedRapidControl;
        private TabPage CountersTabPage;
        private CountersControl SiemensCountersControl;
        private NumericUpDown SpindleHeadSideNumericUpDown;
        private Label label3;
        private TabPage Tag1To10TabPage;
        private TabPage Tag11To20TabPage;
        private TabPage Threshold1To10TabPage;
        private TabPage Threshold11To20TabPage;
        private TagControl Tag1To10Control;
        private TagControl Tag11To20Control;
        private TagThresholdControl TagThreshold1To10Control;
        private TagThresholdControl TagThreshold11To20Control;
        private TabPage ProgramOverrideTabPage;
        private ProgramOverrideControl SiemensProgramOverrideControl;
        private TabPage Tag21To30TabPage;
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
        private PollTimersControl SecureSiemensPollTimersControl;

        /// <summary>
        /// Each accessor reads the current delegate, builds the combined or reduced one, and swaps
        /// it in with CompareExchange. If another thread changed the field in between, the returned
        /// value differs and the loop retries, so a concurrent subscription is not lost.
        /// </summary>
        public event EventHandler SettingsChanged
        {
            add
            {
                EventHandler handler;
                EventHandler eventHandler = SettingsChangedEvent;
                do
                {
                    handler = eventHandler;
                    EventHandler newHandler = (EventHandler) Delegate.Combine(handler, value);
                    eventHandler = System.Threading.Interlocked.CompareExchange<EventHandler>(ref SettingsChangedEvent, newHandler, handler);
                } while ((object) eventHandler != handler);
            }
            remove
            {
                EventHandler handler;
                EventHandler eventHandler = SettingsChangedEvent;
                do
                {
                    handler = eventHandler;
                    EventHandler newHandler = (EventHandler) Delegate.Remove(handler, value);
                    eventHandler = System.Threading.Interlocked.CompareExchange<EventHandler>(ref SettingsChangedEvent, newHandler, handler);
                } while ((object) eventHandler != handler);
            }
        }
        public SecureSiemensConfigControl()
        {
            this.InitializeComponent();
        }
        
        private void OnSettingsChanged()
        {
            // For example, when Bind sets IPAddressTextBox.Text, TextChanged reaches this method,
            // but the flag is still false, so no event is raised.
            if (this.SettingsChangedEvent != null && this.m_FireEventsFlag)
            {
                this.SettingsChangedEvent(this, new EventArgs());
            }
        }
        private void SettingsChangedUI_ValueChanged(object sender, EventArgs e)
        {
            this.OnSettingsChanged();
        }
        private void SettingsChangedUI_KeyPress(object sender, KeyPressEventArgs e)
        {
            // For the address box, a Backspace that changes the text is still reported through its
            // TextChanged handler.
            if (char.IsControl(e.KeyChar) == true)
            {
                // Ignore control keypresses
                return;
            }
            this.OnSettingsChanged();
        }
        
        /// <summary>
        /// A null config returns false before any UI change. Tabs are adjusted before validation,
        /// and m_Config is replaced even when validation fails, but the controls are bound only on
        /// success.
        /// </summary>
        public bool LoadConfiguration(DeviceConfig machineConfig, bool enterprise)
        {
            if (machineConfig == null)
            {
                return false;
            }
            UpdateEnterpriseLayout(enterprise);
            m_Config = new SecureSiemensConfiguration(machineConfig);
            if (!ValidateConfiguration(m_Config))
            {
                return false;
            }
            Bind(ref m_Config, enterprise);

            return true;
        }
        /// <summary>
        /// Uses the same check as LoadConfiguration, which currently accepts anything, including a
        /// null m_Config before any load.
        /// </summary>
        public bool IsSettingsValid()
        {
            return this.ValidateConfiguration(this.m_Config);
        }
        /// <summary>
        /// Returns the argument unchanged; nothing from m_Config is copied into it here.
        /// </summary>
        public DeviceConfig FinalConfiguration(DeviceConfig config)
        {
            return config;
        }
        /// <summary>
        /// Reads the machine states that have overrides set on the override page and hands that
        /// list to the status page for highlighting.
        /// </summary>
        private void ProcessOverrideHighlightings()
        {
            List<MachineState> overridesList = this.SiemensProgramOverrideControl.GetListOfSetOverrides();
            this.SiemensMachineStatusControl.SetOverrideStateHighlights(overridesList);
        }
        private void UpdateEnterpriseLayout(bool enterprise)
        {
            // Enterprise mode shows every tag, threshold and override page. Otherwise all of them
            // are removed except Tag 1 - 10, which stays in both modes.
            if (enterprise)
            {
                TabControlMethods.AddTab(ConfigurationTabControl, this.Tag1To10TabPage);
                TabControlMethods.AddTab(ConfigurationTabControl, this.Tag11To20TabPage);
                TabControlMethods.AddTab(ConfigurationTabControl, this.Tag21To30TabPage);
                TabControlMethods.AddTab(ConfigurationTabControl, this.Tag31To40TabPage);
                TabControlMethods.AddTab(ConfigurationTabControl, this.Tag41To50TabPage);
                TabControlMethods.AddTab(ConfigurationTabControl, this.Threshold1To10TabPage);
                TabControlMethods.AddTab(ConfigurationTabControl, this.Threshold11To20TabPage);
                TabControlMethods.AddTab(ConfigurationTabControl, this.Threshold21To30TabPage);
                TabControlMethods.AddTab(ConfigurationTabControl, this.Threshold31To40TabPage);
                TabControlMethods.AddTab(ConfigurationTabControl, this.Threshold41To50TabPage);
                TabControlMethods.AddTab(ConfigurationTabControl, this.ProgramOverrideTabPage);
            }
            else
            {
                TabControlMethods.RemoveTab(ConfigurationTabControl, this.Tag11To20TabPage);
                TabControlMethods.RemoveTab(ConfigurationTabControl, this.Tag21To30TabPage);
                TabControlMethods.RemoveTab(ConfigurationTabControl, this.Tag31To40TabPage);
                TabControlMethods.RemoveTab(ConfigurationTabControl, this.Tag41To50TabPage);
                TabControlMethods.RemoveTab(ConfigurationTabControl, this.Threshold1To10TabPage);
                TabControlMethods.RemoveTab(ConfigurationTabControl, this.Threshold11To20TabPage);
                TabControlMethods.RemoveTab(ConfigurationTabControl, this.Threshold21To30TabPage);
                TabControlMethods.RemoveTab(ConfigurationTabControl, this.Threshold31To40TabPage);
                TabControlMethods.RemoveTab(ConfigurationTabControl, this.Threshold41To50TabPage);
                TabControlMethods.RemoveTab(ConfigurationTabControl, this.ProgramOverrideTabPage);
            }
        }
        /// <summary>
        /// A repeated LoadConfiguration would otherwise add a second binding to the same property,
        /// which WinForms rejects with an ArgumentException.
        /// </summary>
        private void ClearBinding()
        {
            this.IPAddressTextBox.DataBindings.Clear();
            this.SpindleHeadSideNumericUpDown.DataBindings.Clear();
        }
        private void Bind(ref SecureSiemensConfiguration config, bool enterprise)
        {
            this.m_FireEventsFlag = false;
            this.ClearBinding();
            
            // Values are set directly while events are suppressed, so the resulting change events
            // do not count as edits.
            this.IPAddressTextBox.Text = config.Address;
            // NumericUpDown throws ArgumentOutOfRangeException if SpindleHeadSide is outside the 1
            // to 32 range set in InitializeComponent.
            this.SpindleHeadSideNumericUpDown.Value = config.SpindleHeadSide;

            // OnPropertyChanged writes each change into the configuration as it happens, not only
            // when the control is validated.
            this.IPAddressTextBox.DataBindings.Add("Text", config, "Address", true, DataSourceUpdateMode.OnPropertyChanged);
            this.SpindleHeadSideNumericUpDown.DataBindings.Add("Value", config, "SpindleHeadSide", true, DataSourceUpdateMode.OnPropertyChanged);
            
            this.SiemensConnectionMachineStatusControl.Bind(ref config.ConnectionStatus);
            this.SiemensMachineStatusControl.Bind(ref config.MachineStatus);
            this.SiemensSpindleFeedRapidControl.Bind(ref config.SpindleFeedRapid);

            this.SiemensCountersControl.Bind(ref config.Counters);
            
            // All five controls share one Tags section; each offset is the first index of its
            // page, matching the row labels. For example, offset 20 goes with "Item 21" to "Item
            // 30".
            this.Tag1To10Control.Bind(ref config.Tags, 0);
            this.Tag11To20Control.Bind(ref config.Tags, 10);
            this.Tag21To30Control.Bind(ref config.Tags, 20);
            this.Tag31To40Control.Bind(ref config.Tags, 30);
            this.Tag41To50Control.Bind(ref config.Tags, 40);

            // Threshold pages follow the same offset scheme over ThresholdTags.
            this.TagThreshold1To10Control.Bind(ref config.ThresholdTags, 0);
            this.TagThreshold11To20Control.Bind(ref config.ThresholdTags, 10);
            this.TagThreshold21To30Control.Bind(ref config.ThresholdTags, 20);
            this.TagThreshold31To40Control.Bind(ref config.ThresholdTags, 30);
            this.TagThreshold41To50Control.Bind(ref config.ThresholdTags, 40);
             
            this.SiemensProgramOverrideControl.Bind(ref config.ProgramOverride);
            this.SecureSiemensPollTimersControl.Bind(ref config.PollTimers);
            // Must run after the override control is bound, because it reads that control's set
            // overrides.
            this.ProcessOverrideHighlightings();
            // Reporting of edits starts only once every control holds the new configuration.
            this.m_FireEventsFlag = true;
        }
        /// <summary>
        /// Accepts every configuration, including null, so LoadConfiguration fails only on a null
        /// DeviceConfig.
        /// </summary>
        private bool ValidateConfiguration(SecureSiemensConfiguration machineConfig)
        {
            return true;
        }
        /// <summary>
        /// Highlights are refreshed before notifying, so listeners see the status page already
        /// updated.
        /// </summary>
        private void SecureSiemensProgramOverrideControl_SettingsChanged(object sender, EventArgs e)
        {
            this.ProcessOverrideHighlightings();
            this.OnSettingsChanged();
        }

        /// <summary>
        /// base.Dispose also disposes the child controls held in the Controls collection.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the tab tree with every page present; UpdateEnterpriseLayout later removes pages
        /// for non-enterprise mode. Each child's change event is routed to
        /// SettingsChangedUI_ValueChanged, except the override control, which has its own handler.
        /// Tag1To10Control gets no row labels here.
        /// </summary>
        private void InitializeComponent()
        {
            this.ConfigurationTabControl = new TabControl();
            this.MachineConnectionTabPage = new TabPage();
            this.MachineConnectionTableLayoutPanel = new TableLayoutPanel();
            this.SpindleHeadSideNumericUpDown = new NumericUpDown();
            this.AddressLabel = new Label();
            this.SiemensConnectionMachineStatusControl = new ConnectionMachineStatusControl();
            this.IPAddressTextBox = new PingAddressBox();
            this.label3 = new Label();
            this.SecureSiemensPollTimersControl = new PollTimersControl();
            this.MachineStatusTabPage = new TabPage();
            this.MachineStatusTableLayoutPanel = new TableLayoutPanel();
            this.SiemensMachineStatusControl = new MachineStatusControl();
            this.SpindleFeedAndRapidTabPage = new TabPage();
            this.SiemensSpindleFeedRapidControl = new SpindleFeedRapidControl();
            this.CountersTabPage = new TabPage();
            this.SiemensCountersControl = new CountersControl();
            this.Tag1To10TabPage = new TabPage();
            this.Tag1To10Control = new TagControl();
            this.Tag11To20TabPage = new TabPage();
            this.Tag11To20Control = new TagControl();
            this.Tag21To30TabPage = new TabPage();
            this.Tag21To30Control = new TagControl();
            this.Tag31To40TabPage = new TabPage();
            this.Tag31To40Control = new TagControl();
            this.Tag41To50TabPage = new TabPage();
            this.Tag41To50Control = new TagControl();
            this.Threshold1To10TabPage = new TabPage();
            this.TagThreshold1To10Control = new TagThresholdControl();
            this.Threshold11To20TabPage = new TabPage();
            this.TagThreshold11To20Control = new TagThresholdControl();
            this.Threshold21To30TabPage = new TabPage();
            this.TagThreshold21To30Control = new TagThresholdControl();
            this.Threshold31To40TabPage = new TabPage();
            this.TagThreshold31To40Control = new TagThresholdControl();
            this.Threshold41To50TabPage = new TabPage();
            this.TagThreshold41To50Control = new TagThresholdControl();
            this.ProgramOverrideTabPage = new TabPage();
            this.SiemensProgramOverrideControl = new ProgramOverrideControl();
            this.ConfigurationTabControl.SuspendLayout();
            this.MachineConnectionTabPage.SuspendLayout();
            this.MachineConnectionTableLayoutPanel.SuspendLayout();
            ((ISupportInitialize)(this.SpindleHeadSideNumericUpDown)).BeginInit();
            this.MachineStatusTabPage.SuspendLayout();
            this.MachineStatusTableLayoutPanel.SuspendLayout();
            this.SpindleFeedAndRapidTabPage.SuspendLayout();
            this.CountersTabPage.SuspendLayout();
            this.Tag1To10TabPage.SuspendLayout();
            this.Tag11To20TabPage.SuspendLayout();
            this.Tag21To30TabPage.SuspendLayout();
            this.Tag31To40TabPage.SuspendLayout();
            this.Tag41To50TabPage.SuspendLayout();
            this.Threshold1To10TabPage.SuspendLayout();
            this.Threshold11To20TabPage.SuspendLayout();
            this.Threshold21To30TabPage.SuspendLayout();
            this.Threshold31To40TabPage.SuspendLayout();
            this.Threshold41To50TabPage.SuspendLayout();
            this.ProgramOverrideTabPage.SuspendLayout();
            this.SuspendLayout();
            // 
            // ConfigurationTabControl
            // 
            this.ConfigurationTabControl.Controls.Add(this.MachineConnectionTabPage);
            this.ConfigurationTabControl.Controls.Add(this.MachineStatusTabPage);
            this.ConfigurationTabControl.Controls.Add(this.SpindleFeedAndRapidTabPage);
            this.ConfigurationTabControl.Controls.Add(this.CountersTabPage);
            this.ConfigurationTabControl.Controls.Add(this.Tag1To10TabPage);
            this.ConfigurationTabControl.Controls.Add(this.Tag11To20TabPage);
            this.ConfigurationTabControl.Controls.Add(this.Tag21To30TabPage);
            this.ConfigurationTabControl.Controls.Add(this.Tag31To40TabPage);
            this.ConfigurationTabControl.Controls.Add(this.Tag41To50TabPage);
            this.ConfigurationTabControl.Controls.Add(this.Threshold1To10TabPage);
            this.ConfigurationTabControl.Controls.Add(this.Threshold11To20TabPage);
            this.ConfigurationTabControl.Controls.Add(this.Threshold21To30TabPage);
            this.ConfigurationTabControl.Controls.Add(this.Threshold31To40TabPage);
            this.ConfigurationTabControl.Controls.Add(this.Threshold41To50TabPage);
            this.ConfigurationTabControl.Controls.Add(this.ProgramOverrideTabPage);
            this.ConfigurationTabControl.Dock = DockStyle.Fill;
            this.ConfigurationTabControl.Location = new Point(0, 0);
            this.ConfigurationTabControl.Margin = new Padding(0);
            this.ConfigurationTabControl.Name = "ConfigurationTabControl";
            this.ConfigurationTabControl.SelectedIndex = 0;
            this.ConfigurationTabControl.Size = new Size(1192, 981);
            this.ConfigurationTabControl.TabIndex = 0;
            // 
            // MachineConnectionTabPage
            // 
            this.MachineConnectionTabPage.BackColor = SystemColors.Control;
            this.MachineConnectionTabPage.Controls.Add(this.MachineConnectionTableLayoutPanel);
            this.MachineConnectionTabPage.Location = new Point(8, 39);
            this.MachineConnectionTabPage.Margin = new Padding(0);
            this.MachineConnectionTabPage.Name = "MachineConnectionTabPage";
            this.MachineConnectionTabPage.Size = new Size(1176, 934);
            this.MachineConnectionTabPage.TabIndex = 0;
            this.MachineConnectionTabPage.Text = "Connection";
            // 
            // MachineConnectionTableLayoutPanel
            // 
            this.MachineConnectionTableLayoutPanel.BackColor = SystemColors.Control;
            this.MachineConnectionTableLayoutPanel.ColumnCount = 5;
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 250F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 25.08F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 21.02F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 28.82F));
            this.MachineConnectionTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 25.08F));
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.SpindleHeadSideNumericUpDown, 4, 2);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.AddressLabel, 0, 1);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.SiemensConnectionMachineStatusControl, 0, 5);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.IPAddressTextBox, 1, 1);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.label3, 3, 2);
            this.MachineConnectionTableLayoutPanel.Controls.Add(this.SecureSiemensPollTimersControl, 0, 2);
            this.MachineConnectionTableLayoutPanel.Dock = DockStyle.Fill;
            this.MachineConnectionTableLayoutPanel.Location = new Point(0, 0);
            this.MachineConnectionTableLayoutPanel.Margin = new Padding(0);
            this.MachineConnectionTableLayoutPanel.Name = "MachineConnectionTableLayoutPanel";
            this.MachineConnectionTableLayoutPanel.RowCount = 8;
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 38F));
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 38F));
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 38F));
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle());
            this.MachineConnectionTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 38F));
            this.MachineConnectionTableLayoutPanel.Size = new Size(1176, 934);
            this.MachineConnectionTableLayoutPanel.TabIndex = 1;
            // 
            // SpindleHeadSideNumericUpDown
            // 
            this.SpindleHeadSideNumericUpDown.Dock = DockStyle.Fill;
            this.SpindleHeadSideNumericUpDown.Location = new Point(948, 94);
            this.SpindleHeadSideNumericUpDown.Margin = new Padding(6);
            this.SpindleHeadSideNumericUpDown.Maximum = new decimal(new int[] { 32, 0, 0, 0 });
            this.SpindleHeadSideNumericUpDown.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            this.SpindleHeadSideNumericUpDown.Name = "SpindleHeadSideNumericUpDown";
            this.SpindleHeadSideNumericUpDown.Size = new Size(222, 31);
            this.SpindleHeadSideNumericUpDown.TabIndex = 17;
            this.SpindleHeadSideNumericUpDown.Value = new decimal(new int[] { 1, 0, 0, 0 });
            this.SpindleHeadSideNumericUpDown.ValueChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            this.SpindleHeadSideNumericUpDown.KeyPress += new KeyPressEventHandler(this.SettingsChangedUI_KeyPress);
            // 
            // AddressLabel
            // 
            this.AddressLabel.AutoSize = true;
            this.AddressLabel.Dock = DockStyle.Fill;
            this.AddressLabel.ImageAlign = ContentAlignment.MiddleRight;
            this.AddressLabel.Location = new Point(6, 44);
            this.AddressLabel.Margin = new Padding(6);
            this.AddressLabel.Name = "AddressLabel";
            this.AddressLabel.Size = new Size(238, 38);
            this.AddressLabel.TabIndex = 0;
            this.AddressLabel.Text = "Siemens IP";
            this.AddressLabel.TextAlign = ContentAlignment.MiddleRight;
            // 
            // SiemensConnectionMachineStatusControl
            // 
            this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.SiemensConnectionMachineStatusControl, 5);
            this.SiemensConnectionMachineStatusControl.Dock = DockStyle.Fill;
            this.SiemensConnectionMachineStatusControl.Location = new Point(0, 261);
            this.SiemensConnectionMachineStatusControl.Margin = new Padding(0);
            this.SiemensConnectionMachineStatusControl.Name = "SiemensConnectionMachineStatusControl";
            this.SiemensConnectionMachineStatusControl.ShowUnavailable = false;
            this.SiemensConnectionMachineStatusControl.Size = new Size(1176, 240);
            this.SiemensConnectionMachineStatusControl.TabIndex = 11;
            this.SiemensConnectionMachineStatusControl.SettingsChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            // 
            // IPAddressTextBox
            // 
            this.IPAddressTextBox.AutoHighlightColor = Color.Blue;
            this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.IPAddressTextBox, 4);
            this.IPAddressTextBox.Dock = DockStyle.Fill;
            this.IPAddressTextBox.Location = new Point(256, 44);
            this.IPAddressTextBox.Margin = new Padding(6);
            this.IPAddressTextBox.Multiline = false;
            this.IPAddressTextBox.Name = "IPAddressTextBox";
            this.IPAddressTextBox.Size = new Size(914, 38);
            this.IPAddressTextBox.TabIndex = 12;
            this.IPAddressTextBox.TextChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            this.IPAddressTextBox.KeyPress += new KeyPressEventHandler(this.SettingsChangedUI_KeyPress);
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Dock = DockStyle.Fill;
            this.label3.Location = new Point(682, 88);
            this.label3.Margin = new Padding(6, 0, 6, 0);
            this.label3.Name = "label3";
            this.label3.Size = new Size(254, 97);
            this.label3.TabIndex = 18;
            this.label3.Text = "Spindle/Head/Side";
            this.label3.TextAlign = ContentAlignment.MiddleRight;
            // 
            // SecureSiemensPollTimersControl
            // 
            this.MachineConnectionTableLayoutPanel.SetColumnSpan(this.SecureSiemensPollTimersControl, 3);
            this.SecureSiemensPollTimersControl.Dock = DockStyle.Fill;
            this.SecureSiemensPollTimersControl.Location = new Point(0, 88);
            this.SecureSiemensPollTimersControl.Margin = new Padding(0);
            this.SecureSiemensPollTimersControl.Name = "SecureSiemensPollTimersControl";
            this.MachineConnectionTableLayoutPanel.SetRowSpan(this.SecureSiemensPollTimersControl, 2);
            this.SecureSiemensPollTimersControl.Size = new Size(676, 135);
            this.SecureSiemensPollTimersControl.TabIndex = 19;
            this.SecureSiemensPollTimersControl.SettingsChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            // 
            // MachineStatusTabPage
            // 
            this.MachineStatusTabPage.BackColor = SystemColors.Control;
            this.MachineStatusTabPage.Controls.Add(this.MachineStatusTableLayoutPanel);
            this.MachineStatusTabPage.Location = new Point(8, 39);
            this.MachineStatusTabPage.Margin = new Padding(0);
            this.MachineStatusTabPage.Name = "MachineStatusTabPage";
            this.MachineStatusTabPage.Size = new Size(1176, 934);
            this.MachineStatusTabPage.TabIndex = 1;
            this.MachineStatusTabPage.Text = "Status";
            // 
            // MachineStatusTableLayoutPanel
            // 
            this.MachineStatusTableLayoutPanel.AutoSize = true;
            this.MachineStatusTableLayoutPanel.ColumnCount = 1;
            this.MachineStatusTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            this.MachineStatusTableLayoutPanel.Controls.Add(this.SiemensMachineStatusControl, 0, 0);
            this.MachineStatusTableLayoutPanel.Dock = DockStyle.Fill;
            this.MachineStatusTableLayoutPanel.Location = new Point(0, 0);
            this.MachineStatusTableLayoutPanel.Margin = new Padding(0);
            this.MachineStatusTableLayoutPanel.Name = "MachineStatusTableLayoutPanel";
            this.MachineStatusTableLayoutPanel.RowCount = 2;
            this.MachineStatusTableLayoutPanel.RowStyles.Add(new RowStyle());
            this.MachineStatusTableLayoutPanel.RowStyles.Add(new RowStyle());
            this.MachineStatusTableLayoutPanel.Size = new Size(1176, 934);
            this.MachineStatusTableLayoutPanel.TabIndex = 38;
            // 
            // SiemensMachineStatusControl
            // 
            this.SiemensMachineStatusControl.AlarmText = "CNC Alarm";
            this.SiemensMachineStatusControl.AutoScroll = true;
            this.SiemensMachineStatusControl.AutoSize = true;
            this.SiemensMachineStatusControl.Dock = DockStyle.Fill;
            this.SiemensMachineStatusControl.Location = new Point(0, 0);
            this.SiemensMachineStatusControl.Margin = new Padding(0);
            this.SiemensMachineStatusControl.MinimumSize = new Size(600, 788);
            this.SiemensMachineStatusControl.Name = "SiemensMachineStatusControl";
            this.SiemensMachineStatusControl.OverrideOptions = null;
            this.SiemensMachineStatusControl.OverrideStatusColor = Color.Green;
            this.SiemensMachineStatusControl.ShowEdit = false;
            this.SiemensMachineStatusControl.ShowEmergencyStop = false;
            this.SiemensMachineStatusControl.ShowHandle = false;
            this.SiemensMachineStatusControl.ShowIdle = false;
            this.SiemensMachineStatusControl.ShowInitToIdle = false;
            this.SiemensMachineStatusControl.ShowManual = false;
            this.SiemensMachineStatusControl.ShowOverride = false;
            this.SiemensMachineStatusControl.ShowSingleBlock = false;
            this.SiemensMachineStatusControl.Size = new Size(1176, 788);
            this.SiemensMachineStatusControl.StatusOverrideType = null;
            this.SiemensMachineStatusControl.StatusToOverride = null;
            this.SiemensMachineStatusControl.TabIndex = 0;
            this.SiemensMachineStatusControl.SettingsChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            // 
            // SpindleFeedAndRapidTabPage
            // 
            this.SpindleFeedAndRapidTabPage.BackColor = SystemColors.Control;
            this.SpindleFeedAndRapidTabPage.Controls.Add(this.SiemensSpindleFeedRapidControl);
            this.SpindleFeedAndRapidTabPage.Location = new Point(8, 39);
            this.SpindleFeedAndRapidTabPage.Margin = new Padding(0);
            this.SpindleFeedAndRapidTabPage.Name = "SpindleFeedAndRapidTabPage";
            this.SpindleFeedAndRapidTabPage.Size = new Size(1176, 934);
            this.SpindleFeedAndRapidTabPage.TabIndex = 2;
            this.SpindleFeedAndRapidTabPage.Text = "Spindle, Feed & Rapid";
            // 
            // SiemensSpindleFeedRapidControl
            // 
            this.SiemensSpindleFeedRapidControl.Dock = DockStyle.Fill;
            this.SiemensSpindleFeedRapidControl.Location = new Point(0, 0);
            this.SiemensSpindleFeedRapidControl.Margin = new Padding(0);
            this.SiemensSpindleFeedRapidControl.Name = "SiemensSpindleFeedRapidControl";
            this.SiemensSpindleFeedRapidControl.ShowPredatorStyleSpindleOverride = false;
            this.SiemensSpindleFeedRapidControl.ShowRapidOverride = false;
            this.SiemensSpindleFeedRapidControl.Size = new Size(1176, 934);
            this.SiemensSpindleFeedRapidControl.TabIndex = 1;
            this.SiemensSpindleFeedRapidControl.SettingsChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            // 
            // CountersTabPage
            // 
            this.CountersTabPage.BackColor = SystemColors.Control;
            this.CountersTabPage.Controls.Add(this.SiemensCountersControl);
            this.CountersTabPage.Location = new Point(8, 39);
            this.CountersTabPage.Margin = new Padding(0);
            this.CountersTabPage.Name = "CountersTabPage";
            this.CountersTabPage.Size = new Size(1176, 934);
            this.CountersTabPage.TabIndex = 3;
            this.CountersTabPage.Text = "Counters";
            // 
            // SiemensCountersControl
            // 
            this.SiemensCountersControl.Dock = DockStyle.Fill;
            this.SiemensCountersControl.Location = new Point(0, 0);
            this.SiemensCountersControl.Margin = new Padding(0);
            this.SiemensCountersControl.Name = "SiemensCountersControl";
            this.SiemensCountersControl.ShowLineNumber = false;
            this.SiemensCountersControl.ShowNameOfCounter = false;
            this.SiemensCountersControl.ShowOffsetDiameter = false;
            this.SiemensCountersControl.ShowOffsetLength = false;
            this.SiemensCountersControl.ShowOperatorID = false;
            this.SiemensCountersControl.ShowPalletID = false;
            this.SiemensCountersControl.ShowPartID = false;
            this.SiemensCountersControl.ShowProgramName = true;
            this.SiemensCountersControl.ShowProgramNumber = false;
            this.SiemensCountersControl.ShowToolNumber = false;
            this.SiemensCountersControl.Size = new Size(1176, 934);
            this.SiemensCountersControl.TabIndex = 1;
            this.SiemensCountersControl.SettingsChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            // 
            // Tag1To10TabPage
            // 
            this.Tag1To10TabPage.BackColor = SystemColors.Control;
            this.Tag1To10TabPage.Controls.Add(this.Tag1To10Control);
            this.Tag1To10TabPage.Location = new Point(8, 39);
            this.Tag1To10TabPage.Margin = new Padding(0);
            this.Tag1To10TabPage.Name = "Tag1To10TabPage";
            this.Tag1To10TabPage.Size = new Size(1176, 934);
            this.Tag1To10TabPage.TabIndex = 4;
            this.Tag1To10TabPage.Text = "Tag 1 - 10";
            // 
            // Tag1To10Control
            // 
            this.Tag1To10Control.Dock = DockStyle.Fill;
            this.Tag1To10Control.Location = new Point(0, 0);
            this.Tag1To10Control.Margin = new Padding(0);
            this.Tag1To10Control.Name = "Tag1To10Control";
            this.Tag1To10Control.Size = new Size(1176, 934);
            this.Tag1To10Control.TabIndex = 0;
            this.Tag1To10Control.SettingsChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            // 
            // Tag11To20TabPage
            // 
            this.Tag11To20TabPage.BackColor = SystemColors.Control;
            this.Tag11To20TabPage.Controls.Add(this.Tag11To20Control);
            this.Tag11To20TabPage.Location = new Point(8, 39);
            this.Tag11To20TabPage.Margin = new Padding(0);
            this.Tag11To20TabPage.Name = "Tag11To20TabPage";
            this.Tag11To20TabPage.Size = new Size(1176, 934);
            this.Tag11To20TabPage.TabIndex = 5;
            this.Tag11To20TabPage.Text = "Tag 11 - 20";
            // 
            // Tag11To20Control
            // 
            this.Tag11To20Control.Dock = DockStyle.Fill;
            this.Tag11To20Control.Location = new Point(0, 0);
            this.Tag11To20Control.Margin = new Padding(0);
            this.Tag11To20Control.Name = "Tag11To20Control";
            this.Tag11To20Control.RowLabels.AddRange(new string[] {
            "Item 11",
            "Item 12",
            "Item 13",
            "Item 14",
            "Item 15",
            "Item 16",
            "Item 17",
            "Item 18",
            "Item 19",
            "Item 20"});
            this.Tag11To20Control.Size = new Size(1176, 934);
            this.Tag11To20Control.TabIndex = 0;
            this.Tag11To20Control.SettingsChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            // 
            // Tag21To30TabPage
            // 
            this.Tag21To30TabPage.BackColor = SystemColors.Control;
            this.Tag21To30TabPage.Controls.Add(this.Tag21To30Control);
            this.Tag21To30TabPage.Location = new Point(8, 39);
            this.Tag21To30TabPage.Margin = new Padding(0);
            this.Tag21To30TabPage.Name = "Tag21To30TabPage";
            this.Tag21To30TabPage.Size = new Size(1176, 934);
            this.Tag21To30TabPage.TabIndex = 9;
            this.Tag21To30TabPage.Text = "Tag 21 - 30";
            // 
            // Tag21To30Control
            // 
            this.Tag21To30Control.Dock = DockStyle.Fill;
            this.Tag21To30Control.Location = new Point(0, 0);
            this.Tag21To30Control.Margin = new Padding(0);
            this.Tag21To30Control.Name = "Tag21To30Control";
            this.Tag21To30Control.RowLabels.AddRange(new string[] {
            "Item 21",
            "Item 22",
            "Item 23",
            "Item 24",
            "Item 25",
            "Item 26",
            "Item 27",
            "Item 28",
            "Item 29",
            "Item 30"});
            this.Tag21To30Control.Size = new Size(1176, 934);
            this.Tag21To30Control.TabIndex = 1;
            this.Tag21To30Control.SettingsChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            // 
            // Tag31To40TabPage
            // 
            this.Tag31To40TabPage.BackColor = SystemColors.Control;
            this.Tag31To40TabPage.Controls.Add(this.Tag31To40Control);
            this.Tag31To40TabPage.Location = new Point(8, 39);
            this.Tag31To40TabPage.Margin = new Padding(0);
            this.Tag31To40TabPage.Name = "Tag31To40TabPage";
            this.Tag31To40TabPage.Size = new Size(1176, 934);
            this.Tag31To40TabPage.TabIndex = 10;
            this.Tag31To40TabPage.Text = "Tag 31 - 40";
            // 
            // Tag31To40Control
            // 
            this.Tag31To40Control.Dock = DockStyle.Fill;
            this.Tag31To40Control.Location = new Point(0, 0);
            this.Tag31To40Control.Margin = new Padding(0);
            this.Tag31To40Control.Name = "Tag31To40Control";
            this.Tag31To40Control.RowLabels.AddRange(new string[] {
            "Item 31",
            "Item 32",
            "Item 33",
            "Item 34",
            "Item 35",
            "Item 36",
            "Item 37",
            "Item 38",
            "Item 39",
            "Item 40"});
            this.Tag31To40Control.Size = new Size(1176, 934);
            this.Tag31To40Control.TabIndex = 1;
            this.Tag31To40Control.SettingsChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            // 
            // Tag41To50TabPage
            // 
            this.Tag41To50TabPage.BackColor = SystemColors.Control;
            this.Tag41To50TabPage.Controls.Add(this.Tag41To50Control);
            this.Tag41To50TabPage.Location = new Point(8, 39);
            this.Tag41To50TabPage.Margin = new Padding(0);
            this.Tag41To50TabPage.Name = "Tag41To50TabPage";
            this.Tag41To50TabPage.Size = new Size(1176, 934);
            this.Tag41To50TabPage.TabIndex = 11;
            this.Tag41To50TabPage.Text = "Tag 41 - 50";
            // 
            // Tag41To50Control
            // 
            this.Tag41To50Control.Dock = DockStyle.Fill;
            this.Tag41To50Control.Location = new Point(0, 0);
            this.Tag41To50Control.Margin = new Padding(0);
            this.Tag41To50Control.Name = "Tag41To50Control";
            this.Tag41To50Control.RowLabels.AddRange(new string[] {
            "Item 41",
            "Item 42",
            "Item 43",
            "Item 44",
            "Item 45",
            "Item 46",
            "Item 47",
            "Item 48",
            "Item 49",
            "Item 50"});
            this.Tag41To50Control.Size = new Size(1176, 934);
            this.Tag41To50Control.TabIndex = 1;
            this.Tag41To50Control.SettingsChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            // 
            // Threshold1To10TabPage
            // 
            this.Threshold1To10TabPage.BackColor = SystemColors.Control;
            this.Threshold1To10TabPage.Controls.Add(this.TagThreshold1To10Control);
            this.Threshold1To10TabPage.Location = new Point(8, 39);
            this.Threshold1To10TabPage.Margin = new Padding(0);
            this.Threshold1To10TabPage.Name = "Threshold1To10TabPage";
            this.Threshold1To10TabPage.Size = new Size(1176, 934);
            this.Threshold1To10TabPage.TabIndex = 6;
            this.Threshold1To10TabPage.Text = "Threshold 1 - 10";
            // 
            // TagThreshold1To10Control
            // 
            this.TagThreshold1To10Control.Dock = DockStyle.Fill;
            this.TagThreshold1To10Control.Location = new Point(0, 0);
            this.TagThreshold1To10Control.Margin = new Padding(0);
            this.TagThreshold1To10Control.Name = "TagThreshold1To10Control";
            this.TagThreshold1To10Control.RowLabels.AddRange(new string[] {
            "Item 1",
            "Item 2",
            "Item 3",
            "Item 4",
            "Item 5",
            "Item 6",
            "Item 7",
            "Item 8",
            "Item 9",
            "Item 10"});
            this.TagThreshold1To10Control.Size = new Size(1176, 934);
            this.TagThreshold1To10Control.TabIndex = 0;
            this.TagThreshold1To10Control.SettingsChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            // 
            // Threshold11To20TabPage
            // 
            this.Threshold11To20TabPage.BackColor = SystemColors.Control;
            this.Threshold11To20TabPage.Controls.Add(this.TagThreshold11To20Control);
            this.Threshold11To20TabPage.Location = new Point(8, 39);
            this.Threshold11To20TabPage.Margin = new Padding(0);
            this.Threshold11To20TabPage.Name = "Threshold11To20TabPage";
            this.Threshold11To20TabPage.Size = new Size(1176, 934);
            this.Threshold11To20TabPage.TabIndex = 7;
            this.Threshold11To20TabPage.Text = "Threshold 11 - 20";
            // 
            // TagThreshold11To20Control
            // 
            this.TagThreshold11To20Control.Dock = DockStyle.Fill;
            this.TagThreshold11To20Control.Location = new Point(0, 0);
            this.TagThreshold11To20Control.Margin = new Padding(0);
            this.TagThreshold11To20Control.Name = "TagThreshold11To20Control";
            this.TagThreshold11To20Control.RowLabels.AddRange(new string[] {
            "Item 11",
            "Item 12",
            "Item 13",
            "Item 14",
            "Item 15",
            "Item 16",
            "Item 17",
            "Item 18",
            "Item 19",
            "Item 20"});
            this.TagThreshold11To20Control.Size = new Size(1176, 934);
            this.TagThreshold11To20Control.TabIndex = 0;
            this.TagThreshold11To20Control.SettingsChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            // 
            // Threshold21To30TabPage
            // 
            this.Threshold21To30TabPage.BackColor = SystemColors.Control;
            this.Threshold21To30TabPage.Controls.Add(this.TagThreshold21To30Control);
            this.Threshold21To30TabPage.Location = new Point(8, 39);
            this.Threshold21To30TabPage.Margin = new Padding(0);
            this.Threshold21To30TabPage.Name = "Threshold21To30TabPage";
            this.Threshold21To30TabPage.Size = new Size(1176, 934);
            this.Threshold21To30TabPage.TabIndex = 12;
            this.Threshold21To30TabPage.Text = "Threshold 21 - 30";
            // 
            // TagThreshold21To30Control
            // 
            this.TagThreshold21To30Control.Dock = DockStyle.Fill;
            this.TagThreshold21To30Control.Location = new Point(0, 0);
            this.TagThreshold21To30Control.Margin = new Padding(0);
            this.TagThreshold21To30Control.Name = "TagThreshold21To30Control";
            this.TagThreshold21To30Control.RowLabels.AddRange(new string[] {
            "Item 21",
            "Item 22",
            "Item 23",
            "Item 24",
            "Item 25",
            "Item 26",
            "Item 27",
            "Item 28",
            "Item 29",
            "Item 30"});
            this.TagThreshold21To30Control.Size = new Size(1176, 934);
            this.TagThreshold21To30Control.TabIndex = 1;
            this.TagThreshold21To30Control.SettingsChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            // 
            // Threshold31To40TabPage
            // 
            this.Threshold31To40TabPage.BackColor = SystemColors.Control;
            this.Threshold31To40TabPage.Controls.Add(this.TagThreshold31To40Control);
            this.Threshold31To40TabPage.Location = new Point(8, 39);
            this.Threshold31To40TabPage.Margin = new Padding(0);
            this.Threshold31To40TabPage.Name = "Threshold31To40TabPage";
            this.Threshold31To40TabPage.Size = new Size(1176, 934);
            this.Threshold31To40TabPage.TabIndex = 13;
            this.Threshold31To40TabPage.Text = "Threshold 31 - 40";
            // 
            // TagThreshold31To40Control
            // 
            this.TagThreshold31To40Control.Dock = DockStyle.Fill;
            this.TagThreshold31To40Control.Location = new Point(0, 0);
            this.TagThreshold31To40Control.Margin = new Padding(0);
            this.TagThreshold31To40Control.Name = "TagThreshold31To40Control";
            this.TagThreshold31To40Control.RowLabels.AddRange(new string[] {
            "Item 31",
            "Item 32",
            "Item 33",
            "Item 34",
            "Item 35",
            "Item 36",
            "Item 37",
            "Item 38",
            "Item 39",
            "Item 40"});
            this.TagThreshold31To40Control.Size = new Size(1176, 934);
            this.TagThreshold31To40Control.TabIndex = 1;
            this.TagThreshold31To40Control.SettingsChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            // 
            // Threshold41To50TabPage
            // 
            this.Threshold41To50TabPage.BackColor = SystemColors.Control;
            this.Threshold41To50TabPage.Controls.Add(this.TagThreshold41To50Control);
            this.Threshold41To50TabPage.Location = new Point(8, 39);
            this.Threshold41To50TabPage.Margin = new Padding(0);
            this.Threshold41To50TabPage.Name = "Threshold41To50TabPage";
            this.Threshold41To50TabPage.Size = new Size(1176, 934);
            this.Threshold41To50TabPage.TabIndex = 14;
            this.Threshold41To50TabPage.Text = "Threshold 41 - 50";
            // 
            // TagThreshold41To50Control
            // 
            this.TagThreshold41To50Control.Dock = DockStyle.Fill;
            this.TagThreshold41To50Control.Location = new Point(0, 0);
            this.TagThreshold41To50Control.Margin = new Padding(0);
            this.TagThreshold41To50Control.Name = "TagThreshold41To50Control";
            this.TagThreshold41To50Control.RowLabels.AddRange(new string[] {
            "Item 41",
            "Item 42",
            "Item 43",
            "Item 44",
            "Item 45",
            "Item 46",
            "Item 47",
            "Item 48",
            "Item 49",
            "Item 50"});
            this.TagThreshold41To50Control.Size = new Size(1176, 934);
            this.TagThreshold41To50Control.TabIndex = 1;
            this.TagThreshold41To50Control.SettingsChanged += new EventHandler(this.SettingsChangedUI_ValueChanged);
            // 
            // ProgramOverrideTabPage
            // 
            this.ProgramOverrideTabPage.BackColor = SystemColors.Control;
            this.ProgramOverrideTabPage.Controls.Add(this.SiemensProgramOverrideControl);
            this.ProgramOverrideTabPage.Location = new Point(8, 39);
            this.ProgramOverrideTabPage.Margin = new Padding(0);
            this.ProgramOverrideTabPage.Name = "ProgramOverrideTabPage";
            this.ProgramOverrideTabPage.Size = new Size(1176, 934);
            this.ProgramOverrideTabPage.TabIndex = 8;
            this.ProgramOverrideTabPage.Text = "Program Override";
            // 
            // SiemensProgramOverrideControl
            // 
            this.SiemensProgramOverrideControl.Dock = DockStyle.Fill;
            this.SiemensProgramOverrideControl.Location = new Point(0, 0);
            this.SiemensProgramOverrideControl.Margin = new Padding(0);
            this.SiemensProgramOverrideControl.Name = "SiemensProgramOverrideControl";
            this.SiemensProgramOverrideControl.ShowNumber = false;
            this.SiemensProgramOverrideControl.Size = new Size(1176, 934);
            this.SiemensProgramOverrideControl.StatusItems.Add("Cycle");
            this.SiemensProgramOverrideControl.StatusItems.Add("Paused");
            this.SiemensProgramOverrideControl.StatusItems.Add("Auto");
            this.SiemensProgramOverrideControl.StatusItems.Add("Jog");
            this.SiemensProgramOverrideControl.StatusItems.Add("MDI");
            this.SiemensProgramOverrideControl.StatusItems.Add("Feed Hold");
            this.SiemensProgramOverrideControl.StatusItems.Add("CNC Alarm");
            this.SiemensProgramOverrideControl.StatusItems.Add("Program Override");
            this.SiemensProgramOverrideControl.TabIndex = 0;
            this.SiemensProgramOverrideControl.SettingsChanged += new EventHandler(this.SecureSiemensProgramOverrideControl_SettingsChanged);
            // 
            // SecureSiemensConfigControl
            // 
            this.AutoScaleDimensions = new SizeF(12F, 25F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.AutoScroll = true;
            this.AutoScrollMinSize = new Size(500, 510);
            this.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            this.Controls.Add(this.ConfigurationTabControl);
            this.Margin = new Padding(6);
            this.Name = "SecureSiemensConfigControl";
            this.Size = new Size(1192, 981);
            this.ConfigurationTabControl.ResumeLayout(false);
            this.MachineConnectionTabPage.ResumeLayout(false);
            this.MachineConnectionTableLayoutPanel.ResumeLayout(false);
            this.MachineConnectionTableLayoutPanel.PerformLayout();
            ((ISupportInitialize)(this.SpindleHeadSideNumericUpDown)).EndInit();
            this.MachineStatusTabPage.ResumeLayout(false);
            this.MachineStatusTabPage.PerformLayout();
            this.MachineStatusTableLayoutPanel.ResumeLayout(false);
            this.MachineStatusTableLayoutPanel.PerformLayout();
            this.SpindleFeedAndRapidTabPage.ResumeLayout(false);
            this.CountersTabPage.ResumeLayout(false);
            this.Tag1To10TabPage.ResumeLayout(false);
            this.Tag11To20TabPage.ResumeLayout(false);
            this.Tag21To30TabPage.ResumeLayout(false);
            this.Tag31To40TabPage.ResumeLayout(false);
            this.Tag41To50TabPage.ResumeLayout(false);
            this.Threshold1To10TabPage.ResumeLayout(false);
            this.Threshold11To20TabPage.ResumeLayout(false);
            this.Threshold21To30TabPage.ResumeLayout(false);
            this.Threshold31To40TabPage.ResumeLayout(false);
            this.Threshold41To50TabPage.ResumeLayout(false);
            this.ProgramOverrideTabPage.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }

}
