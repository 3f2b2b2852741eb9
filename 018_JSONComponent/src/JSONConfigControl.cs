/*
 * Provides the configuration page for a JSON machine connection: a tabbed control with a machine
 * URL box, poll timers, connection status and ten-row tag and threshold grids. The host calls
 * LoadConfiguration first, which shows or hides tabs, wraps the DeviceConfig in a
 * JSONVersion.JSONConfiguration and binds every child control to that object's fields. Edits then
 * flow straight into m_Config through the bindings, and FinalConfiguration turns m_Config back
 * into a DeviceConfig. Each child control's change notification is funnelled into one
 * SettingsChanged event, which m_EventsFireFlag mutes while values are being loaded.
 */
#region Includes
using System;
using System.Windows.Forms;

using Predator.CNCService;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;
#endregion

namespace JSONComponent
{
    /// <summary>
    /// Control for changing the configuration of the JSON OA.
    /// </summary>
    public class JSONConfigControl : UserControl, IConfigControl
    {
        #region Private Members

        /// <summary>
        /// Stays null until LoadConfiguration runs, so FinalConfiguration and Bind depend on that
        /// call happening first; Bind hands several of its fields to child controls by ref.
        /// </summary>
        private JSONVersion.JSONConfiguration m_Config;
        /// <summary>
        /// Flag for firing events
        /// </summary>
        private bool m_EventsFireFlag = true;

        #endregion Private Members

        #region Constructor

        /// <summary>
        /// Default Constructor
        /// </summary>
        public JSONConfigControl()
        {
            // Creates all eleven tab pages and wires child SettingsChanged and the URL box's
            // TextChanged to the handlers below; which tabs stay visible is decided later in
            // LoadConfiguration.
            InitializeComponent();
        }
        #endregion Constructor

        #region IConfigControl Implementation

        /// <summary>
        /// Fires when the user changes any setting on the form.
        /// </summary>
        public event EventHandler SettingsChanged;


        /// <summary>
        /// Adds all data bindings, etc.  Basically initialize the control settings based upon the
        /// configuration.
        /// </summary>
        /// <param name="config">Machine Configuration Object</param>
        /// <param name="enterprise">True if enterprise</param>
        /// <returns>true if succeeded, false if data is bad and you can't display it. </returns>
        bool IConfigControl.LoadConfiguration(DeviceConfig config, bool enterprise)
        {
            // Muted for the whole load so that programmatic value changes are not reported to the
            // host as user edits.
            m_EventsFireFlag = false;
            UpdatedEnterpriseLayout(enterprise);
            // A new wrapper is built on every load, which is why Bind must clear old bindings
            // before adding new ones.
            m_Config = new JSONVersion.JSONConfiguration(ref config);
            this.Bind();
            m_EventsFireFlag = true;
            // Always reports success; no input is rejected here.
            return true;
        }

        /// <summary>
        /// Checks to make sure the UI is set to values consistent with the proper functioning of the engine.  This method will be
        /// called before FinalConfiguration and the result will determine if it is possible to save the settings or not.
        /// </summary>
        /// <returns>
        /// True is the control is in a valid state and OK to save. 
        /// False if the control is NOT in the valid state and should not ever try and save a configuration. This method should display UI
        ///   to popup a dialog that says exactly what needs to be fixed.
        /// </returns>
        bool IConfigControl.IsSettingsValid()
        {
            // Always true, so the host is never stopped from calling FinalConfiguration.
            return true;
        }

        /// <summary>
        /// Fetches current configuration.
        /// </summary>
        /// <returns>The machine configuration built from the settings in the control.</returns>
        /// <remarks>
        /// This method is only called if the IConfigControl.IsSettingsValid() method returns True. </remarks>
        DeviceConfig IConfigControl.FinalConfiguration(DeviceConfig config)
        {
            // The config argument is ignored; the result comes only from the values edited into
            // m_Config.
            return m_Config.GetMachineConfig();
        }
        #endregion  IConfigControl Implementation

        #region Private Methods

        private void ClearBinding()
        {
            // WinForms throws if a second binding targets the same Text property, so this must run
            // before each re-bind.
            this.MachineURLTextBox.DataBindings.Clear();
        }

        /// <summary>
        /// Binds the controls' data to the configuration object
        /// </summary>
        private void Bind()
        {
            m_EventsFireFlag = false;

            ClearBinding();

            // Setting Text raises TextChanged, which reaches OnSettingsChanged but is dropped
            // because the flag is false.
            this.MachineURLTextBox.Text = m_Config.ResourceLocation;
            // OnPropertyChanged writes each keystroke back to m_Config.ResourceLocation instead of
            // waiting for validation.
            this.MachineURLTextBox.DataBindings.Add("Text", m_Config, "ResourceLocation", true,
                                                   DataSourceUpdateMode.OnPropertyChanged);

            // Passing the field by ref lets the child control read and replace the value held in
            // m_Config itself.
            this.JsonConnectionMachineStatusControl.Bind(ref m_Config.ConnectionStatus);

            // All five tag controls share one TagConfiguration; the second argument steps by ten,
            // e.g. Tag11To20Control gets 10, matching its row labels Item 11 to Item 20.
            this.Tag1To10Control.Bind(ref m_Config.TagConfiguration, 0);
            this.Tag11To20Control.Bind(ref m_Config.TagConfiguration, 10);
            this.Tag21To30Control.Bind(ref m_Config.TagConfiguration, 20);
            this.Tag31To40Control.Bind(ref m_Config.TagConfiguration, 30);
            this.Tag41To50Control.Bind(ref m_Config.TagConfiguration, 40);
            // Threshold controls follow the same offsets over ThresholdTagConfiguration.
            this.Tag1To10ThresholdControl.Bind(ref m_Config.ThresholdTagConfiguration, 0);
            this.Tag11To20ThresholdControl.Bind(ref m_Config.ThresholdTagConfiguration, 10);
            this.Tag21To30ThresholdControl.Bind(ref m_Config.ThresholdTagConfiguration, 20);
            this.Tag31To40ThresholdControl.Bind(ref m_Config.ThresholdTagConfiguration, 30);
            this.Tag41To50ThresholdControl.Bind(ref m_Config.ThresholdTagConfiguration, 40);
            this.JSONPollTimersControl.Bind(ref m_Config.PollTimers);
            // Re-enabled here, so events fire again as soon as binding ends even when Bind is
            // called from inside LoadConfiguration.
            m_EventsFireFlag = true;
        }

        /// <summary>
        /// Runs before m_Config exists and only changes which tab pages show, not the bound data.
        /// </summary>
        private void UpdatedEnterpriseLayout(bool enterprise)
        {
            // Enterprise shows tags 11 to 50 and all five threshold pages; otherwise only
            // Connection and Tag 1 - 10 remain visible.
            if (enterprise)
            {
                // Add tabs                    
                JSONTabControl.AddTab(this.Tag11To20TabPage);
                JSONTabControl.AddTab(this.Tag21To30TabPage);
                JSONTabControl.AddTab(this.Tag31To40TabPage);
                JSONTabControl.AddTab(this.Tag41To50TabPage);
                JSONTabControl.AddTab(this.ThresholdTag1To10TabPage);
                JSONTabControl.AddTab(this.ThresholdTag11To20TabPage);
                JSONTabControl.AddTab(this.ThresholdTag21To30TabPage);
                JSONTabControl.AddTab(this.ThresholdTag31To40TabPage);
                JSONTabControl.AddTab(this.ThresholdTag41To50TabPage);
            }
            else
            {
                // Remove tabs                    
                JSONTabControl.RemoveTab(this.Tag11To20TabPage);
                JSONTabControl.RemoveTab(this.Tag21To30TabPage);
                JSONTabControl.RemoveTab(this.Tag31To40TabPage);
                JSONTabControl.RemoveTab(this.Tag41To50TabPage);
                JSONTabControl.RemoveTab(this.ThresholdTag1To10TabPage);
                JSONTabControl.RemoveTab(this.ThresholdTag11To20TabPage);
                JSONTabControl.RemoveTab(this.ThresholdTag21To30TabPage);
                JSONTabControl.RemoveTab(this.ThresholdTag31To40TabPage);
                JSONTabControl.RemoveTab(this.ThresholdTag41To50TabPage);
            }

        }

        /// <summary>
        /// Raises the SettingsChanged event
        /// </summary>
        public void OnSettingsChanged()
        {
            // Both conditions must hold: no subscriber means nothing to call, and a false flag
            // means a load or bind is in progress.
            if (SettingsChanged != null && m_EventsFireFlag)
                SettingsChanged(this, EventArgs.Empty);
        }
        #endregion Private Methods

        #region Event Handlers
        /// <summary>
        /// Shared target for the SettingsChanged events of the status, poll timer, tag and
        /// threshold controls.
        /// </summary>
        private void AnyControl_SettingsChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void AnyTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            OnSettingsChanged();
        }

        /// <summary>
        /// Receives the URL box's TextChanged; user typing reaches the host only through this
        /// route.
        /// </summary>
        private void AnyTextBox_TextChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void AnyNumericUpDown_ValueChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void AnyTextBox_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            OnSettingsChanged();
        }

        private void AnyEnableCheckBox_CheckedChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }


        #endregion Event Handlers

        #region Windows Form Designer generated code

        #region Dispose

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Only disposes managed components when called from Dispose(), not from a finalizer.
            if( disposing )
            {
                if( components != null )
                    components.Dispose();
            }
            // The base call disposes the child controls added to Controls.
            base.Dispose( disposing );
        }

        #endregion Dispose

        private System.ComponentModel.IContainer components = null;
        /// <summary>
        /// Tab pages are added here by InitializeComponent and then added or removed by
        /// UpdatedEnterpriseLayout.
        /// </summary>
        private System.Windows.Forms.TabControl JSONTabControl;
        private System.Windows.Forms.TabPage MachineConnectionTabPage;
        private System.Windows.Forms.TableLayoutPanel XMLTableLayoutPanel;
        private System.Windows.Forms.Label MachineURLLabel;
        private ConnectionMachineStatusControl JsonConnectionMachineStatusControl;
        /// <summary>
        /// Bound to ResourceLocation in Bind.
        /// </summary>
        private PingAddressBox MachineURLTextBox;
        private System.Windows.Forms.TabPage Tag1To10TabPage;
        private System.Windows.Forms.TabPage Tag11To20TabPage;
        private System.Windows.Forms.TabPage ThresholdTag1To10TabPage;
        private System.Windows.Forms.TabPage ThresholdTag11To20TabPage;
        private TagControl Tag1To10Control;
        private TagControl Tag11To20Control;
        private TagThresholdControl Tag1To10ThresholdControl;
        private TagThresholdControl Tag11To20ThresholdControl;
        private System.Windows.Forms.TabPage Tag21To30TabPage;
        private System.Windows.Forms.TabPage Tag31To40TabPage;
        private System.Windows.Forms.TabPage Tag41To50TabPage;
        private System.Windows.Forms.TabPage ThresholdTag21To30TabPage;
        private System.Windows.Forms.TabPage ThresholdTag31To40TabPage;
        private System.Windows.Forms.TabPage ThresholdTag41To50TabPage;
        private TagControl Tag21To30Control;
        private TagControl Tag31To40Control;
        private TagControl Tag41To50Control;
        private TagThresholdControl Tag21To30ThresholdControl;
        private TagThresholdControl Tag31To40ThresholdControl;
        private TagThresholdControl Tag41To50ThresholdControl;
        private PollTimersControl JSONPollTimersControl;

        #region InitializeComponent

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.JSONTabControl = new System.Windows.Forms.TabControl();
            this.MachineConnectionTabPage = new System.Windows.Forms.TabPage();
            this.XMLTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.MachineURLLabel = new System.Windows.Forms.Label();
            this.JsonConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl();
            this.MachineURLTextBox = new Predator.GUI.PingAddressBox();
            this.JSONPollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl();
            this.Tag1To10TabPage = new System.Windows.Forms.TabPage();
            this.Tag1To10Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Tag11To20TabPage = new System.Windows.Forms.TabPage();
            this.Tag11To20Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Tag21To30TabPage = new System.Windows.Forms.TabPage();
            this.Tag21To30Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Tag31To40TabPage = new System.Windows.Forms.TabPage();
            this.Tag31To40Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.Tag41To50TabPage = new System.Windows.Forms.TabPage();
            this.Tag41To50Control = new Predator.CNCService.Plugins.Standard_GUI.TagControl();
            this.ThresholdTag1To10TabPage = new System.Windows.Forms.TabPage();
            this.Tag1To10ThresholdControl = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.ThresholdTag11To20TabPage = new System.Windows.Forms.TabPage();
            this.Tag11To20ThresholdControl = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.ThresholdTag21To30TabPage = new System.Windows.Forms.TabPage();
            this.Tag21To30ThresholdControl = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.ThresholdTag31To40TabPage = new System.Windows.Forms.TabPage();
            this.Tag31To40ThresholdControl = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.ThresholdTag41To50TabPage = new System.Windows.Forms.TabPage();
            this.Tag41To50ThresholdControl = new Predator.CNCService.Plugins.Standard_GUI.TagThresholdControl();
            this.JSONTabControl.SuspendLayout();
            this.MachineConnectionTabPage.SuspendLayout();
            this.XMLTableLayoutPanel.SuspendLayout();
            this.Tag1To10TabPage.SuspendLayout();
            this.Tag11To20TabPage.SuspendLayout();
            this.Tag21To30TabPage.SuspendLayout();
            this.Tag31To40TabPage.SuspendLayout();
            this.Tag41To50TabPage.SuspendLayout();
            this.ThresholdTag1To10TabPage.SuspendLayout();
            this.ThresholdTag11To20TabPage.SuspendLayout();
            this.ThresholdTag21To30TabPage.SuspendLayout();
            this.ThresholdTag31To40TabPage.SuspendLayout();
            this.ThresholdTag41To50TabPage.SuspendLayout();
            this.SuspendLayout();
            // 
            // JSONTabControl
            // 
            this.JSONTabControl.Controls.Add(this.MachineConnectionTabPage);
            this.JSONTabControl.Controls.Add(this.Tag1To10TabPage);
            this.JSONTabControl.Controls.Add(this.Tag11To20TabPage);
            this.JSONTabControl.Controls.Add(this.Tag21To30TabPage);
            this.JSONTabControl.Controls.Add(this.Tag31To40TabPage);
            this.JSONTabControl.Controls.Add(this.Tag41To50TabPage);
            this.JSONTabControl.Controls.Add(this.ThresholdTag1To10TabPage);
            this.JSONTabControl.Controls.Add(this.ThresholdTag11To20TabPage);
            this.JSONTabControl.Controls.Add(this.ThresholdTag21To30TabPage);
            this.JSONTabControl.Controls.Add(this.ThresholdTag31To40TabPage);
            this.JSONTabControl.Controls.Add(this.ThresholdTag41To50TabPage);
            this.JSONTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.JSONTabControl.Location = new System.Drawing.Point(0, 0);
            this.JSONTabControl.Margin = new System.Windows.Forms.Padding(0);
            this.JSONTabControl.Name = "JSONTabControl";
            this.JSONTabControl.SelectedIndex = 0;
            this.JSONTabControl.Size = new System.Drawing.Size(520, 510);
            this.JSONTabControl.TabIndex = 0;
            // 
            // MachineConnectionTabPage
            // 
            this.MachineConnectionTabPage.Controls.Add(this.XMLTableLayoutPanel);
            this.MachineConnectionTabPage.Location = new System.Drawing.Point(4, 22);
            this.MachineConnectionTabPage.Margin = new System.Windows.Forms.Padding(0);
            this.MachineConnectionTabPage.Name = "MachineConnectionTabPage";
            this.MachineConnectionTabPage.Size = new System.Drawing.Size(512, 484);
            this.MachineConnectionTabPage.TabIndex = 0;
            this.MachineConnectionTabPage.Text = "Connection";
            this.MachineConnectionTabPage.UseVisualStyleBackColor = true;
            // 
            // XMLTableLayoutPanel
            // 
            this.XMLTableLayoutPanel.BackColor = System.Drawing.SystemColors.Control;
            this.XMLTableLayoutPanel.ColumnCount = 4;
            this.XMLTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125F));
            this.XMLTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.XMLTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.XMLTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.XMLTableLayoutPanel.Controls.Add(this.MachineURLLabel, 0, 1);
            this.XMLTableLayoutPanel.Controls.Add(this.JsonConnectionMachineStatusControl, 0, 4);
            this.XMLTableLayoutPanel.Controls.Add(this.MachineURLTextBox, 1, 1);
            this.XMLTableLayoutPanel.Controls.Add(this.JSONPollTimersControl, 0, 2);
            this.XMLTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.XMLTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
            this.XMLTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
            this.XMLTableLayoutPanel.Name = "XMLTableLayoutPanel";
            this.XMLTableLayoutPanel.RowCount = 6;
            this.XMLTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.XMLTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.XMLTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.XMLTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.XMLTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.XMLTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.XMLTableLayoutPanel.Size = new System.Drawing.Size(512, 484);
            this.XMLTableLayoutPanel.TabIndex = 0;
            // 
            // MachineURLLabel
            // 
            this.MachineURLLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineURLLabel.Location = new System.Drawing.Point(3, 20);
            this.MachineURLLabel.Name = "MachineURLLabel";
            this.MachineURLLabel.Size = new System.Drawing.Size(119, 26);
            this.MachineURLLabel.TabIndex = 0;
            this.MachineURLLabel.Text = "Machine URL";
            this.MachineURLLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // JsonConnectionMachineStatusControl
            // 
            this.JsonConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.JsonConnectionMachineStatusControl.Location = new System.Drawing.Point(0, 144);
            this.JsonConnectionMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
            this.JsonConnectionMachineStatusControl.Name = "JsonConnectionMachineStatusControl";
            this.JsonConnectionMachineStatusControl.ShowUnavailable = false;
            this.JsonConnectionMachineStatusControl.Size = new System.Drawing.Size(512, 340);
            this.JsonConnectionMachineStatusControl.TabIndex = 4;
            this.XMLTableLayoutPanel.SetColumnSpan(this.JsonConnectionMachineStatusControl, 4);
            this.JsonConnectionMachineStatusControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // MachineURLTextBox
            // 
            this.MachineURLTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.MachineURLTextBox.Location = new System.Drawing.Point(128, 23);
            this.MachineURLTextBox.Name = "MachineURLTextBox";
            this.MachineURLTextBox.Size = new System.Drawing.Size(381, 20);
            this.MachineURLTextBox.TabIndex = 1;
            this.XMLTableLayoutPanel.SetColumnSpan(this.MachineURLTextBox, 3);
            this.MachineURLTextBox.TextChanged += new System.EventHandler(this.AnyTextBox_TextChanged);
            // 
            // JSONPollTimersControl
            // 
            this.JSONPollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.JSONPollTimersControl.Location = new System.Drawing.Point(0, 46);
            this.JSONPollTimersControl.Margin = new System.Windows.Forms.Padding(0);
            this.JSONPollTimersControl.Name = "JSONPollTimersControl";
            this.JSONPollTimersControl.ShowTimeout = true;
            this.JSONPollTimersControl.Size = new System.Drawing.Size(317, 78);
            this.JSONPollTimersControl.TabIndex = 6;
            this.XMLTableLayoutPanel.SetColumnSpan(this.JSONPollTimersControl, 3);
            this.JSONPollTimersControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // Tag1To10TabPage
            // 
            this.Tag1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag1To10TabPage.Controls.Add(this.Tag1To10Control);
            this.Tag1To10TabPage.Location = new System.Drawing.Point(4, 22);
            this.Tag1To10TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag1To10TabPage.Name = "Tag1To10TabPage";
            this.Tag1To10TabPage.Size = new System.Drawing.Size(512, 484);
            this.Tag1To10TabPage.TabIndex = 1;
            this.Tag1To10TabPage.Text = "Tag 1 - 10";
            // 
            // Tag1To10Control
            // 
            this.Tag1To10Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag1To10Control.Location = new System.Drawing.Point(0, 0);
            this.Tag1To10Control.Margin = new System.Windows.Forms.Padding(0);
            this.Tag1To10Control.Name = "Tag1To10Control";
            this.Tag1To10Control.Size = new System.Drawing.Size(512, 484);
            this.Tag1To10Control.TabIndex = 0;
            this.Tag1To10Control.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // Tag11To20TabPage
            // 
            this.Tag11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.Tag11To20TabPage.Controls.Add(this.Tag11To20Control);
            this.Tag11To20TabPage.Location = new System.Drawing.Point(4, 22);
            this.Tag11To20TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag11To20TabPage.Name = "Tag11To20TabPage";
            this.Tag11To20TabPage.Size = new System.Drawing.Size(512, 484);
            this.Tag11To20TabPage.TabIndex = 2;
            this.Tag11To20TabPage.Text = "Tag 11 - 20";
            // 
            // Tag11To20Control
            // 
            this.Tag11To20Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag11To20Control.Location = new System.Drawing.Point(0, 0);
            this.Tag11To20Control.Margin = new System.Windows.Forms.Padding(0);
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
            this.Tag11To20Control.Size = new System.Drawing.Size(512, 484);
            this.Tag11To20Control.TabIndex = 0;
            this.Tag11To20Control.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // Tag21To30TabPage
            // 
            this.Tag21To30TabPage.Controls.Add(this.Tag21To30Control);
            this.Tag21To30TabPage.Location = new System.Drawing.Point(4, 22);
            this.Tag21To30TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag21To30TabPage.Name = "Tag21To30TabPage";
            this.Tag21To30TabPage.Size = new System.Drawing.Size(512, 484);
            this.Tag21To30TabPage.TabIndex = 5;
            this.Tag21To30TabPage.Text = "Tag 21 - 30";
            // 
            // Tag21To30Control
            // 
            this.Tag21To30Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag21To30Control.Location = new System.Drawing.Point(0, 0);
            this.Tag21To30Control.Margin = new System.Windows.Forms.Padding(0);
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
            this.Tag21To30Control.Size = new System.Drawing.Size(512, 484);
            this.Tag21To30Control.TabIndex = 1;
            this.Tag21To30Control.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // Tag31To40TabPage
            // 
            this.Tag31To40TabPage.Controls.Add(this.Tag31To40Control);
            this.Tag31To40TabPage.Location = new System.Drawing.Point(4, 22);
            this.Tag31To40TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag31To40TabPage.Name = "Tag31To40TabPage";
            this.Tag31To40TabPage.Size = new System.Drawing.Size(512, 484);
            this.Tag31To40TabPage.TabIndex = 6;
            this.Tag31To40TabPage.Text = "Tag 31 - 40";
            // 
            // Tag31To40Control
            // 
            this.Tag31To40Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag31To40Control.Location = new System.Drawing.Point(0, 0);
            this.Tag31To40Control.Margin = new System.Windows.Forms.Padding(0);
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
            this.Tag31To40Control.Size = new System.Drawing.Size(512, 484);
            this.Tag31To40Control.TabIndex = 1;
            this.Tag31To40Control.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // Tag41To50TabPage
            // 
            this.Tag41To50TabPage.Controls.Add(this.Tag41To50Control);
            this.Tag41To50TabPage.Location = new System.Drawing.Point(4, 22);
            this.Tag41To50TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.Tag41To50TabPage.Name = "Tag41To50TabPage";
            this.Tag41To50TabPage.Size = new System.Drawing.Size(512, 484);
            this.Tag41To50TabPage.TabIndex = 7;
            this.Tag41To50TabPage.Text = "Tag 41 - 50";
            // 
            // Tag41To50Control
            // 
            this.Tag41To50Control.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag41To50Control.Location = new System.Drawing.Point(0, 0);
            this.Tag41To50Control.Margin = new System.Windows.Forms.Padding(0);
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
            this.Tag41To50Control.Size = new System.Drawing.Size(512, 484);
            this.Tag41To50Control.TabIndex = 1;
            this.Tag41To50Control.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // ThresholdTag1To10TabPage
            // 
            this.ThresholdTag1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdTag1To10TabPage.Controls.Add(this.Tag1To10ThresholdControl);
            this.ThresholdTag1To10TabPage.Location = new System.Drawing.Point(4, 22);
            this.ThresholdTag1To10TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdTag1To10TabPage.Name = "ThresholdTag1To10TabPage";
            this.ThresholdTag1To10TabPage.Size = new System.Drawing.Size(512, 484);
            this.ThresholdTag1To10TabPage.TabIndex = 3;
            this.ThresholdTag1To10TabPage.Text = "Threshold Tag 1 - 10";
            // 
            // Tag1To10ThresholdControl
            // 
            this.Tag1To10ThresholdControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag1To10ThresholdControl.Location = new System.Drawing.Point(0, 0);
            this.Tag1To10ThresholdControl.Margin = new System.Windows.Forms.Padding(0);
            this.Tag1To10ThresholdControl.Name = "Tag1To10ThresholdControl";
            this.Tag1To10ThresholdControl.RowLabels.AddRange(new string[] {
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
            this.Tag1To10ThresholdControl.Size = new System.Drawing.Size(512, 484);
            this.Tag1To10ThresholdControl.TabIndex = 0;
            this.Tag1To10ThresholdControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // ThresholdTag11To20TabPage
            // 
            this.ThresholdTag11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
            this.ThresholdTag11To20TabPage.Controls.Add(this.Tag11To20ThresholdControl);
            this.ThresholdTag11To20TabPage.Location = new System.Drawing.Point(4, 22);
            this.ThresholdTag11To20TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdTag11To20TabPage.Name = "ThresholdTag11To20TabPage";
            this.ThresholdTag11To20TabPage.Size = new System.Drawing.Size(512, 484);
            this.ThresholdTag11To20TabPage.TabIndex = 4;
            this.ThresholdTag11To20TabPage.Text = "Threshold Tag 11 - 20";
            // 
            // Tag11To20ThresholdControl
            // 
            this.Tag11To20ThresholdControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag11To20ThresholdControl.Location = new System.Drawing.Point(0, 0);
            this.Tag11To20ThresholdControl.Margin = new System.Windows.Forms.Padding(0);
            this.Tag11To20ThresholdControl.Name = "Tag11To20ThresholdControl";
            this.Tag11To20ThresholdControl.RowLabels.AddRange(new string[] {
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
            this.Tag11To20ThresholdControl.Size = new System.Drawing.Size(512, 484);
            this.Tag11To20ThresholdControl.TabIndex = 0;
            this.Tag11To20ThresholdControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // ThresholdTag21To30TabPage
            // 
            this.ThresholdTag21To30TabPage.Controls.Add(this.Tag21To30ThresholdControl);
            this.ThresholdTag21To30TabPage.Location = new System.Drawing.Point(4, 22);
            this.ThresholdTag21To30TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdTag21To30TabPage.Name = "ThresholdTag21To30TabPage";
            this.ThresholdTag21To30TabPage.Size = new System.Drawing.Size(512, 484);
            this.ThresholdTag21To30TabPage.TabIndex = 8;
            this.ThresholdTag21To30TabPage.Text = "Threshold Tag 21 - 30";
            // 
            // Tag21To30ThresholdControl
            // 
            this.Tag21To30ThresholdControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag21To30ThresholdControl.Location = new System.Drawing.Point(0, 0);
            this.Tag21To30ThresholdControl.Margin = new System.Windows.Forms.Padding(0);
            this.Tag21To30ThresholdControl.Name = "Tag21To30ThresholdControl";
            this.Tag21To30ThresholdControl.RowLabels.AddRange(new string[] {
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
            this.Tag21To30ThresholdControl.Size = new System.Drawing.Size(512, 484);
            this.Tag21To30ThresholdControl.TabIndex = 1;
            this.Tag21To30ThresholdControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // ThresholdTag31To40TabPage
            // 
            this.ThresholdTag31To40TabPage.Controls.Add(this.Tag31To40ThresholdControl);
            this.ThresholdTag31To40TabPage.Location = new System.Drawing.Point(4, 22);
            this.ThresholdTag31To40TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdTag31To40TabPage.Name = "ThresholdTag31To40TabPage";
            this.ThresholdTag31To40TabPage.Size = new System.Drawing.Size(512, 484);
            this.ThresholdTag31To40TabPage.TabIndex = 9;
            this.ThresholdTag31To40TabPage.Text = "Threshold Tag 31 - 40";
            // 
            // Tag31To40ThresholdControl
            // 
            this.Tag31To40ThresholdControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag31To40ThresholdControl.Location = new System.Drawing.Point(0, 0);
            this.Tag31To40ThresholdControl.Margin = new System.Windows.Forms.Padding(0);
            this.Tag31To40ThresholdControl.Name = "Tag31To40ThresholdControl";
            this.Tag31To40ThresholdControl.RowLabels.AddRange(new string[] {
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
            this.Tag31To40ThresholdControl.Size = new System.Drawing.Size(512, 484);
            this.Tag31To40ThresholdControl.TabIndex = 1;
            this.Tag31To40ThresholdControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // ThresholdTag41To50TabPage
            // 
            this.ThresholdTag41To50TabPage.Controls.Add(this.Tag41To50ThresholdControl);
            this.ThresholdTag41To50TabPage.Location = new System.Drawing.Point(4, 22);
            this.ThresholdTag41To50TabPage.Margin = new System.Windows.Forms.Padding(0);
            this.ThresholdTag41To50TabPage.Name = "ThresholdTag41To50TabPage";
            this.ThresholdTag41To50TabPage.Size = new System.Drawing.Size(512, 484);
            this.ThresholdTag41To50TabPage.TabIndex = 10;
            this.ThresholdTag41To50TabPage.Text = "Threshold Tag 41 - 50";
            // 
            // Tag41To50ThresholdControl
            // 
            this.Tag41To50ThresholdControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.Tag41To50ThresholdControl.Location = new System.Drawing.Point(0, 0);
            this.Tag41To50ThresholdControl.Margin = new System.Windows.Forms.Padding(0);
            this.Tag41To50ThresholdControl.Name = "Tag41To50ThresholdControl";
            this.Tag41To50ThresholdControl.RowLabels.AddRange(new string[] {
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
            this.Tag41To50ThresholdControl.Size = new System.Drawing.Size(512, 484);
            this.Tag41To50ThresholdControl.TabIndex = 1;
            this.Tag41To50ThresholdControl.SettingsChanged += new System.EventHandler(this.AnyControl_SettingsChanged);
            // 
            // JSONConfigControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.AutoScrollMinSize = new System.Drawing.Size(500, 510);
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.Controls.Add(this.JSONTabControl);
            this.Margin = new System.Windows.Forms.Padding(0);
            this.Name = "JSONConfigControl";
            this.Size = new System.Drawing.Size(520, 510);
            this.JSONTabControl.ResumeLayout(false);
            this.MachineConnectionTabPage.ResumeLayout(false);
            this.XMLTableLayoutPanel.ResumeLayout(false);
            this.Tag1To10TabPage.ResumeLayout(false);
            this.Tag11To20TabPage.ResumeLayout(false);
            this.Tag21To30TabPage.ResumeLayout(false);
            this.Tag31To40TabPage.ResumeLayout(false);
            this.Tag41To50TabPage.ResumeLayout(false);
            this.ThresholdTag1To10TabPage.ResumeLayout(false);
            this.ThresholdTag11To20TabPage.ResumeLayout(false);
            this.ThresholdTag21To30TabPage.ResumeLayout(false);
            this.ThresholdTag31To40TabPage.ResumeLayout(false);
            this.ThresholdTag41To50TabPage.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion InitializeComponent

        #endregion Windows Form Designer generated code
    }
}
