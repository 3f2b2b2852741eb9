/*
 * Shows and edits one device's settings in a WinForms panel. LoadConfiguration wraps the passed
 * DeviceConfig in an HIDConfig and shows or hides the regex tabs for 11 to 50 according to the
 * enterprise flag. Bind then fills the controls and data-binds them to that HIDConfig. After that,
 * each edit goes through a change handler that writes the bound value and raises SettingsChanged.
 * m_EventsFireFlag turns both of these off while loading runs. Regex test requests from the five
 * RegexTagControls open a RegexTestForm on the chosen entry and copy its values back only on OK.
 */
using System;

using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;

namespace SecureHIDComponent.GUIComponents
{
	public class SecureHIDConfigControl : System.Windows.Forms.UserControl, Predator.CNCService.Plugins.Standard_GUI.IConfigControl
	{

		#region Private members
		/// <summary>
		/// Set by LoadConfiguration and replaced on each later load. Bind and
		/// RegexControl_RegexTest read it, so they need a load first.
		/// </summary>
		private SecureHIDComponent.Configuration.HIDConfig m_Config;
		/// <summary>
		/// False only while LoadConfiguration runs. The TextChanged and CheckedChanged events that
		/// Bind causes then neither write bound values nor raise SettingsChanged.
		/// </summary>
		private bool m_EventsFireFlag = true;
		#endregion

		#region Public Events
		/// <summary>
		/// Raised only through OnSettingsChanged, and only when m_EventsFireFlag is true.
		/// </summary>
		public event EventHandler SettingsChanged;
		#endregion

		#region Public methods
		public SecureHIDConfigControl()
		{

			//This call is required by the Windows Form Designer.
			InitializeComponent();

		}

		/// <summary>
		/// The order matters: events off, tabs laid out, config built, controls bound, events back
		/// on. The method returns true in every path that completes.
		/// </summary>
		bool Predator.CNCService.Plugins.Standard_GUI.IConfigControl.LoadConfiguration(Predator.CNCService.Plugins.DeviceConfig config, bool enterprise)
		{
			m_EventsFireFlag = false;

			UpdateEnterpriseLayout(enterprise);

			m_Config = new SecureHIDComponent.Configuration.HIDConfig(ref config);
			Bind();

			m_EventsFireFlag = true;

			return true;
		}

		/// <summary>
		/// No checks are made here, so every state counts as valid.
		/// </summary>
		bool Predator.CNCService.Plugins.Standard_GUI.IConfigControl.IsSettingsValid()
		{
			return true;
		}
		/// <summary>
		/// Hands back the passed config unchanged; this method itself makes no edits.
		/// </summary>
		Predator.CNCService.Plugins.DeviceConfig Predator.CNCService.Plugins.Standard_GUI.IConfigControl.FinalConfiguration (Predator.CNCService.Plugins.DeviceConfig config)
			{
				return config;
			}


		/// <summary>
		/// Only the four pages from regex 11 to 50 are added or removed. The Connection page and
		/// the regex 1 to 10 page are left as they are.
		/// </summary>
		private void UpdateEnterpriseLayout (bool enterprise)
		{
			if (enterprise)
			{
			 	TabControlMethods.AddTab (SecureHIDTabControl, this.Tag11To20TabPage);
			 	TabControlMethods.AddTab (SecureHIDTabControl, this.Tag21To30TabPage);
			 	TabControlMethods.AddTab (SecureHIDTabControl, this.Tag31To40TabPage);
			 	TabControlMethods.AddTab (SecureHIDTabControl, this.Tag41To50TabPage);
			}
			else
			{
			 	TabControlMethods.RemoveTab (SecureHIDTabControl, this.Tag11To20TabPage);
			 	TabControlMethods.RemoveTab (SecureHIDTabControl, this.Tag21To30TabPage);
			 	TabControlMethods.RemoveTab (SecureHIDTabControl, this.Tag31To40TabPage);
			 	TabControlMethods.RemoveTab (SecureHIDTabControl, this.Tag41To50TabPage);
			}
		}
		#endregion

		#region Private methods
		/// <summary>
		/// Bind calls this first. ControlBindingsCollection.Add throws when a property is already
		/// bound, so a second LoadConfiguration would fail without it.
		/// </summary>
		private void ClearBinding()
		{
			this.MachineURLTextBox.DataBindings.Clear();
			((this.HIDWindowTitleTextBox)).DataBindings.Clear();
			((this.HIDHotKeyTextBox)).DataBindings.Clear();

			((this.HIDWindowTitleRadioButton)).DataBindings.Clear();
			((this.HIDWindowHotKeyRadioButton)).DataBindings.Clear();

			((this.DNCWindowTitleTextBox)).DataBindings.Clear();
			((this.DNCHotKeyTextBox)).DataBindings.Clear();

			((this.DNCWindowTitleRadioButton)).DataBindings.Clear();
			((this.DNCWindowHotKeyRadioButton)).DataBindings.Clear();

			((this.WatchFolderTextBox)).DataBindings.Clear();
			((this.SelectFolderTextBox)).DataBindings.Clear();

			((this.WatchFolderCheckBox)).DataBindings.Clear();
			((this.SelectFolderCheckBox)).DataBindings.Clear();
		}

		/// <summary>
		/// Works in three steps: copy values straight into the controls, add the bindings, then
		/// pass parts of m_Config to the child controls.
		/// </summary>
		private void Bind ()
			{
				ClearBinding();
				
				this.MachineURLTextBox.Text = m_Config.Address.ToString().Replace ("file:///", "");

				this.WatchFolderTextBox.Text = m_Config.WatchFolder;
				this.SelectFolderTextBox.Text = m_Config.SelectFolder;

				// The chained assignment gives the radio button and its text box the same value.
				// The text box can be edited only while its option is chosen.
				this.HIDWindowHotKeyRadioButton.Checked =  this.HIDHotKeyTextBox.Enabled =  m_Config.HIDWindowUseHotKey;
				this.HIDWindowTitleRadioButton.Checked =  this.HIDWindowTitleTextBox.Enabled =  m_Config.HIDUseWindowTitle;
				this.DNCWindowHotKeyRadioButton.Checked =  this.DNCHotKeyTextBox.Enabled =  m_Config.DNCWindowUseHotKey;
				this.DNCWindowTitleRadioButton.Checked =  this.DNCWindowTitleTextBox.Enabled =  m_Config.DNCUseWindowTitle;
				this.WatchFolderCheckBox.Checked =  this.WatchFolderTextBox.Enabled =  m_Config.WatchFolderEnable;
				this.SelectFolderCheckBox.Checked =  this.SelectFolderTextBox.Enabled =  m_Config.SelectFolderEnable;
				
				this.HIDHotKeyTextBox.Text = m_Config.HIDHotKey;
				this.HIDWindowTitleTextBox.Text = m_Config.HIDWindowTitle;
				this.DNCHotKeyTextBox.Text = m_Config.DNCHotKey;
				this.DNCWindowTitleTextBox.Text = m_Config.DNCWindowTitle;

				((this.MachineURLTextBox)).DataBindings.Add ("Text", m_Config, "Address", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)));
				// OnPropertyChanged pushes each edit to the config as the control changes, not
				// only when focus leaves.
				WatchFolderTextBox.DataBindings.Add ("Text", m_Config, "WatchFolder", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)));
				SelectFolderTextBox.DataBindings.Add ("Text", m_Config, "SelectFolder", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)));
				// The Enabled bindings only read: under Mono ShowDialog (the regex test) disables this window, and a two-way
				// binding would write that False into the settings.
				WatchFolderTextBox.DataBindings.Add ("Enabled", m_Config, "WatchFolderEnable", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.Never)));
				SelectFolderTextBox.DataBindings.Add ("Enabled", m_Config, "SelectFolderEnable", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.Never)));
				// The check box is the only control that writes WatchFolderEnable; the text box's
				// Enabled binding just reads it.
				WatchFolderCheckBox.DataBindings.Add("Checked", m_Config, "WatchFolderEnable", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged);
				SelectFolderCheckBox.DataBindings.Add("Checked", m_Config, "SelectFolderEnable", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged);

				((this.HIDWindowHotKeyRadioButton)).DataBindings.Add ("Checked", m_Config, "HIDWindowUseHotKey", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)));
				((this.HIDWindowTitleRadioButton)).DataBindings.Add ("Checked", m_Config, "HIDUseWindowTitle", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)));
				((this.HIDHotKeyTextBox)).DataBindings.Add ("Enabled", m_Config, "HIDWindowUseHotKey", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.Never)));
				((this.HIDWindowTitleTextBox)).DataBindings.Add ("Enabled", m_Config, "HIDUseWindowTitle", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.Never)));
				((this.HIDHotKeyTextBox)).DataBindings.Add ("Text", m_Config, "HIDHotKey", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)));
				((this.HIDWindowTitleTextBox)).DataBindings.Add ("Text", m_Config, "HIDWindowTitle", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)));
				
				((this.DNCWindowHotKeyRadioButton)).DataBindings.Add ("Checked", m_Config, "DNCWindowUseHotKey", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)));
				((this.DNCWindowTitleRadioButton)).DataBindings.Add ("Checked", m_Config, "DNCUseWindowTitle", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)));
				((this.DNCHotKeyTextBox)).DataBindings.Add ("Enabled", m_Config, "DNCWindowUseHotKey", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.Never)));			
				((this.DNCWindowTitleTextBox)).DataBindings.Add ("Enabled", m_Config, "DNCUseWindowTitle", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.Never)));
				((this.DNCHotKeyTextBox)).DataBindings.Add ("Text", m_Config, "DNCHotKey", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)));
				((this.DNCWindowTitleTextBox)).DataBindings.Add ("Text", m_Config, "DNCWindowTitle", true, ((System.Windows.Forms.DataSourceUpdateMode)(System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged)));

				// A ref argument must be a variable or field, so ConnectionStatus and PollTimers
				// are fields of HIDConfig, not properties.
				HIDConnectionMachineStatusControl.Bind(ref m_Config.ConnectionStatus);
				SecureHIDPollTimersControl.Bind (ref m_Config.PollTimers);
				// Each offset matches its tab's row labels. For example, offset 20 goes with the
				// rows labelled "Regex 21" to "Regex 30".
				Regex1To10Control.Bind (ref m_Config, 0);
				Regex11To20Control.Bind (ref m_Config, 10);
				Regex21To30Control.Bind (ref m_Config, 20);
				Regex31To40Control.Bind (ref m_Config, 30);
				Regex41To50Control.Bind (ref m_Config, 40);
			}

		/// <summary>
		/// Forwards SettingsChanged from the status, poll timer and regex child controls.
		/// </summary>
		private void AnyControl_SettingsChanged(object sender, System.EventArgs e)
		{
			OnSettingsChanged();
		}

		/// <summary>
		/// Public, so callers can raise the event, but it stays silent when nobody has subscribed
		/// or while loading.
		/// </summary>
		public void OnSettingsChanged()
		{
			if (SettingsChanged != null && m_EventsFireFlag)
			{
				SettingsChanged(this, new EventArgs());
			}
		}
		#endregion

		#region Event Handlers
		/// <summary>
		/// The binding writes the edited value only after this control's own change handlers, so
		/// the value is written first and listeners read the new one.
		/// </summary>
		private void WriteBoundValue(object sender, string property)
		{
			System.Windows.Forms.Control control = sender as System.Windows.Forms.Control;
			// The lookup returns null for a property that has no binding. The flag keeps the value
			// assignments in Bind from being written back.
			if (control != null && m_EventsFireFlag && control.DataBindings[property] != null)
			{
				control.DataBindings[property].WriteValue();
			}
		}

		/// <summary>
		/// Every text box uses this handler. The address box first runs
		/// MachineURLTextBox_TextChanged, because that handler was added earlier.
		/// </summary>
		private void AnyTextBox_TextChanged(object sender, System.EventArgs e)
		{
			WriteBoundValue(sender, "Text");
			OnSettingsChanged();
		}

		private void MachineURLTextBox_TextChanged(object sender, System.EventArgs e)
		{
			try {
		
				new Uri (this.MachineURLTextBox.Text);
			} catch {
			}
		}

		private void AnyNumericUpDown_ValueChanged(object sender, System.EventArgs e)
		{
			OnSettingsChanged();
		}

		private void AnyTextBox_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			OnSettingsChanged();
		}

		/// <summary>
		/// Handles the two check boxes and the four radio buttons. Radio buttons in the same panel
		/// uncheck each other, so one click runs this handler twice, and each button writes its own
		/// property.
		/// </summary>
		private void AnyEnableCheckBox_CheckedChanged(object sender, System.EventArgs e)
		{
			WriteBoundValue(sender, "Checked");
			OnSettingsChanged();
		}

		/// <summary>
		/// e.ConfigIndex is the index into m_Config of the entry under test, and sender is the
		/// RegexTagControl that raised the event.
		/// </summary>
		private void RegexControl_RegexTest (object sender, RegexTestEventArgs e)
		{
			RegexTagControl ctrl = sender as RegexTagControl;
			uint configIndex = e.ConfigIndex;

			var testForm = new RegexTestForm();
			testForm.Pattern = m_Config[configIndex].Regex;
			testForm.Template = m_Config[configIndex].Output;
			testForm.Sample = m_Config[configIndex].Sample;

			// Regex, Output and Sample stay untouched unless the dialog returns OK.
			var result = testForm.ShowCenteredToForm(ParentForm);
			if (result == System.Windows.Forms.DialogResult.OK)
			{
				m_Config[configIndex].Regex = testForm.Pattern;
				m_Config[configIndex].Output = testForm.Template;
				m_Config[configIndex].Sample = testForm.Sample;
				// The child control is refreshed from the config, because the three values were
				// set on the config directly and not through its inputs.
				ctrl.UpdateGUIToConfiguration();

				OnSettingsChanged();
			}
		}
		#endregion
		#region Windows Form Designer generated code
		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		protected override void Dispose(bool disposing)
		{
			// Only managed components are released here; when called from a finalizer (disposing
			// false), only the base class runs.
			if (disposing)
			{
				if (! (components == null))
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		internal System.Windows.Forms.TabPage Tag1To10TabPage;
		internal System.Windows.Forms.TabPage MachineConnectionTabPage;
		internal System.Windows.Forms.TableLayoutPanel SecureHIDTableLayoutPanel;
		internal System.Windows.Forms.Label MachineIPLabel;
		internal Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl HIDConnectionMachineStatusControl;
		internal Predator.GUI.PingAddressBox MachineURLTextBox;
		internal System.Windows.Forms.TabControl SecureHIDTabControl;
		internal System.Windows.Forms.RadioButton HIDWindowTitleRadioButton;
		internal System.Windows.Forms.TextBox HIDHotKeyTextBox;
		internal System.Windows.Forms.TextBox HIDWindowTitleTextBox;
		internal System.Windows.Forms.GroupBox HIDInputGroupBox;
		internal System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
		internal System.Windows.Forms.RadioButton HIDWindowHotKeyRadioButton;
		internal System.Windows.Forms.GroupBox DNCInputGroupBox;
		internal System.Windows.Forms.TableLayoutPanel tableLayoutPanel2;
		internal System.Windows.Forms.RadioButton DNCWindowHotKeyRadioButton;
		internal System.Windows.Forms.TextBox DNCHotKeyTextBox;
		internal System.Windows.Forms.RadioButton DNCWindowTitleRadioButton;
		internal System.Windows.Forms.TextBox DNCWindowTitleTextBox;
		internal System.Windows.Forms.CheckBox WatchFolderCheckBox;
		internal System.Windows.Forms.CheckBox SelectFolderCheckBox;
		internal System.Windows.Forms.TextBox WatchFolderTextBox;
		internal System.Windows.Forms.TextBox SelectFolderTextBox;
		/// <summary>
		/// This page and the three regex pages after it are the ones UpdateEnterpriseLayout adds or
		/// removes.
		/// </summary>
		internal System.Windows.Forms.TabPage Tag11To20TabPage;
		internal RegexTagControl Regex1To10Control;
		internal RegexTagControl Regex11To20Control;
		internal System.Windows.Forms.TabPage Tag21To30TabPage;
		internal System.Windows.Forms.TabPage Tag31To40TabPage;
		internal System.Windows.Forms.TabPage Tag41To50TabPage;
		internal RegexTagControl Regex21To30Control;
		internal RegexTagControl Regex31To40Control;
		internal RegexTagControl Regex41To50Control;
        internal Predator.CNCService.Plugins.Standard_GUI.PollTimersControl SecureHIDPollTimersControl;
		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			Tag1To10TabPage = new System.Windows.Forms.TabPage();
			Regex1To10Control = new SecureHIDComponent.GUIComponents.RegexTagControl();
			MachineConnectionTabPage = new System.Windows.Forms.TabPage();
			SecureHIDTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
			MachineIPLabel = new System.Windows.Forms.Label();
			HIDConnectionMachineStatusControl = new Predator.CNCService.Plugins.Standard_GUI.ConnectionMachineStatusControl();
			MachineURLTextBox = new Predator.GUI.PingAddressBox();
			HIDInputGroupBox = new System.Windows.Forms.GroupBox();
			tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
			HIDWindowHotKeyRadioButton = new System.Windows.Forms.RadioButton();
			HIDHotKeyTextBox = new System.Windows.Forms.TextBox();
			HIDWindowTitleRadioButton = new System.Windows.Forms.RadioButton();
			HIDWindowTitleTextBox = new System.Windows.Forms.TextBox();
			DNCInputGroupBox = new System.Windows.Forms.GroupBox();
			tableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
			DNCWindowHotKeyRadioButton = new System.Windows.Forms.RadioButton();
			DNCHotKeyTextBox = new System.Windows.Forms.TextBox();
			DNCWindowTitleRadioButton = new System.Windows.Forms.RadioButton();
			DNCWindowTitleTextBox = new System.Windows.Forms.TextBox();
			WatchFolderCheckBox = new System.Windows.Forms.CheckBox();
			SelectFolderCheckBox = new System.Windows.Forms.CheckBox();
			WatchFolderTextBox = new System.Windows.Forms.TextBox();
			SelectFolderTextBox = new System.Windows.Forms.TextBox();
			this.SecureHIDPollTimersControl = new Predator.CNCService.Plugins.Standard_GUI.PollTimersControl();
			SecureHIDTabControl = new System.Windows.Forms.TabControl();
			Tag11To20TabPage = new System.Windows.Forms.TabPage();
			Regex11To20Control = new SecureHIDComponent.GUIComponents.RegexTagControl();
			Tag21To30TabPage = new System.Windows.Forms.TabPage();
			Regex21To30Control = new SecureHIDComponent.GUIComponents.RegexTagControl();
			Tag31To40TabPage = new System.Windows.Forms.TabPage();
			Regex31To40Control = new SecureHIDComponent.GUIComponents.RegexTagControl();
			Tag41To50TabPage = new System.Windows.Forms.TabPage();
			Regex41To50Control = new SecureHIDComponent.GUIComponents.RegexTagControl();
			Tag1To10TabPage.SuspendLayout();
			MachineConnectionTabPage.SuspendLayout();
			SecureHIDTableLayoutPanel.SuspendLayout();
			HIDInputGroupBox.SuspendLayout();
			tableLayoutPanel1.SuspendLayout();
			DNCInputGroupBox.SuspendLayout();
			tableLayoutPanel2.SuspendLayout();
			SecureHIDTabControl.SuspendLayout();
			Tag11To20TabPage.SuspendLayout();
			Tag21To30TabPage.SuspendLayout();
			Tag31To40TabPage.SuspendLayout();
			Tag41To50TabPage.SuspendLayout();
			SuspendLayout();
			//
			//Tag1To10TabPage
			//
			Tag1To10TabPage.BackColor = System.Drawing.SystemColors.Control;
			Tag1To10TabPage.Controls.Add(Regex1To10Control);
			Tag1To10TabPage.Location = new System.Drawing.Point(4, 22);
			Tag1To10TabPage.Margin = new System.Windows.Forms.Padding(0);
			Tag1To10TabPage.Name = "Tag1To10TabPage";
			Tag1To10TabPage.Size = new System.Drawing.Size(512, 484);
			Tag1To10TabPage.TabIndex = 1;
			Tag1To10TabPage.Text = "Regex 1 - 10";
			//
			//Regex1To10Control
			//
			Regex1To10Control.Dock = System.Windows.Forms.DockStyle.Fill;
			Regex1To10Control.Location = new System.Drawing.Point(0, 0);
			Regex1To10Control.Margin = new System.Windows.Forms.Padding(0);
			Regex1To10Control.Name = "Regex1To10Control";
			Regex1To10Control.RowLabels.AddRange(new string[] {
	"Regex 1",
	"Regex 2",
	"Regex 3",
	"Regex 4",
	"Regex 5",
	"Regex 6",
	"Regex 7",
	"Regex 8",
	"Regex 9",
	"Regex 10"
});
			Regex1To10Control.Size = new System.Drawing.Size(512, 484);
			Regex1To10Control.TabIndex = 0;
			Regex1To10Control.SettingsChanged += new System.EventHandler(AnyControl_SettingsChanged);
			Regex1To10Control.RegexTest += new RegexTagControl.RegexTestHandler(RegexControl_RegexTest);
			//
			//MachineConnectionTabPage
			//
			MachineConnectionTabPage.Controls.Add(SecureHIDTableLayoutPanel);
			MachineConnectionTabPage.Location = new System.Drawing.Point(4, 22);
			MachineConnectionTabPage.Margin = new System.Windows.Forms.Padding(0);
			MachineConnectionTabPage.Name = "MachineConnectionTabPage";
			MachineConnectionTabPage.Size = new System.Drawing.Size(512, 484);
			MachineConnectionTabPage.TabIndex = 0;
			MachineConnectionTabPage.Text = "Connection";
			MachineConnectionTabPage.UseVisualStyleBackColor = true;
			//
			//SecureHIDTableLayoutPanel
			//
			SecureHIDTableLayoutPanel.BackColor = System.Drawing.SystemColors.Control;
			SecureHIDTableLayoutPanel.ColumnCount = 4;
			SecureHIDTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125f));
			SecureHIDTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25f));
			SecureHIDTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25f));
			SecureHIDTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50f));
			SecureHIDTableLayoutPanel.Controls.Add(MachineIPLabel, 0, 1);
			SecureHIDTableLayoutPanel.Controls.Add(HIDConnectionMachineStatusControl, 0, 11);
			SecureHIDTableLayoutPanel.Controls.Add(MachineURLTextBox, 1, 1);
			SecureHIDTableLayoutPanel.Controls.Add(HIDInputGroupBox, 0, 3);
			SecureHIDTableLayoutPanel.Controls.Add(DNCInputGroupBox, 0, 5);
			SecureHIDTableLayoutPanel.Controls.Add(WatchFolderCheckBox, 0, 8);
			SecureHIDTableLayoutPanel.Controls.Add(SelectFolderCheckBox, 0, 9);
			SecureHIDTableLayoutPanel.Controls.Add(WatchFolderTextBox, 1, 8);
			SecureHIDTableLayoutPanel.Controls.Add(SelectFolderTextBox, 1, 9);
			SecureHIDTableLayoutPanel.Controls.Add(SecureHIDPollTimersControl, 0, 2);
			SecureHIDTableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill;
			SecureHIDTableLayoutPanel.Location = new System.Drawing.Point(0, 0);
			SecureHIDTableLayoutPanel.Margin = new System.Windows.Forms.Padding(0);
			SecureHIDTableLayoutPanel.Name = "SecureHIDTableLayoutPanel";
			SecureHIDTableLayoutPanel.RowCount = 13;
			SecureHIDTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20f));
			SecureHIDTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			SecureHIDTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			SecureHIDTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			SecureHIDTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20f));
			SecureHIDTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			SecureHIDTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20f));
			SecureHIDTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			SecureHIDTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			SecureHIDTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			SecureHIDTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20f));
			SecureHIDTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle());
			SecureHIDTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20f));
			SecureHIDTableLayoutPanel.Size = new System.Drawing.Size(512, 484);
			SecureHIDTableLayoutPanel.TabIndex = 0;
			//
			//MachineIPLabel
			//
			MachineIPLabel.Dock = System.Windows.Forms.DockStyle.Fill;
			MachineIPLabel.Location = new System.Drawing.Point(3, 20);
			MachineIPLabel.Name = "MachineIPLabel";
			MachineIPLabel.Size = new System.Drawing.Size(119, 26);
			MachineIPLabel.TabIndex = 0;
			MachineIPLabel.Text = "Machine IP";
			MachineIPLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			//
			//HIDConnectionMachineStatusControl
			//
			SecureHIDTableLayoutPanel.SetColumnSpan(HIDConnectionMachineStatusControl, 4);
			HIDConnectionMachineStatusControl.Dock = System.Windows.Forms.DockStyle.Fill;
			HIDConnectionMachineStatusControl.Location = new System.Drawing.Point(0, 347);
			HIDConnectionMachineStatusControl.Margin = new System.Windows.Forms.Padding(0);
			HIDConnectionMachineStatusControl.Name = "HIDConnectionMachineStatusControl";
			HIDConnectionMachineStatusControl.ShowUnavailable = false;
			HIDConnectionMachineStatusControl.Size = new System.Drawing.Size(512, 137);
			HIDConnectionMachineStatusControl.TabIndex = 4;
			HIDConnectionMachineStatusControl.SettingsChanged += new System.EventHandler(AnyControl_SettingsChanged);
			//
			//MachineURLTextBox
			//
			SecureHIDTableLayoutPanel.SetColumnSpan(MachineURLTextBox, 3);
			MachineURLTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			MachineURLTextBox.Location = new System.Drawing.Point(128, 23);
			MachineURLTextBox.Name = "MachineURLTextBox";
			MachineURLTextBox.Size = new System.Drawing.Size(381, 20);
			MachineURLTextBox.TabIndex = 1;
			MachineURLTextBox.TextChanged += new System.EventHandler(MachineURLTextBox_TextChanged);
			MachineURLTextBox.TextChanged += new System.EventHandler(AnyTextBox_TextChanged);
			//
			//HIDInputGroupBox
			//
			SecureHIDTableLayoutPanel.SetColumnSpan(HIDInputGroupBox, 4);
			HIDInputGroupBox.Controls.Add(tableLayoutPanel1);
			HIDInputGroupBox.Dock = System.Windows.Forms.DockStyle.Fill;
			HIDInputGroupBox.Location = new System.Drawing.Point(0, 95);
			HIDInputGroupBox.Margin = new System.Windows.Forms.Padding(0);
			HIDInputGroupBox.Name = "HIDInputGroupBox";
			HIDInputGroupBox.Size = new System.Drawing.Size(512, 70);
			HIDInputGroupBox.TabIndex = 14;
			HIDInputGroupBox.TabStop = false;
			HIDInputGroupBox.Text = "HID Input";
			//
			//tableLayoutPanel1
			//
			tableLayoutPanel1.ColumnCount = 2;
			tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125f));
			tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100f));
			tableLayoutPanel1.Controls.Add(HIDWindowHotKeyRadioButton, 0, 0);
			tableLayoutPanel1.Controls.Add(HIDHotKeyTextBox, 1, 0);
			tableLayoutPanel1.Controls.Add(HIDWindowTitleRadioButton, 0, 1);
			tableLayoutPanel1.Controls.Add(HIDWindowTitleTextBox, 1, 1);
			tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
			tableLayoutPanel1.Location = new System.Drawing.Point(3, 16);
			tableLayoutPanel1.Margin = new System.Windows.Forms.Padding(0);
			tableLayoutPanel1.Name = "tableLayoutPanel1";
			tableLayoutPanel1.RowCount = 2;
			tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
			tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20f));
			tableLayoutPanel1.Size = new System.Drawing.Size(506, 51);
			tableLayoutPanel1.TabIndex = 0;
			//
			//HIDWindowHotKeyRadioButton
			//
			HIDWindowHotKeyRadioButton.AutoSize = true;
			HIDWindowHotKeyRadioButton.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
			HIDWindowHotKeyRadioButton.Dock = System.Windows.Forms.DockStyle.Fill;
			HIDWindowHotKeyRadioButton.Location = new System.Drawing.Point(3, 3);
			HIDWindowHotKeyRadioButton.Name = "HIDWindowHotKeyRadioButton";
			HIDWindowHotKeyRadioButton.Size = new System.Drawing.Size(119, 20);
			HIDWindowHotKeyRadioButton.TabIndex = 6;
			HIDWindowHotKeyRadioButton.TabStop = true;
			HIDWindowHotKeyRadioButton.Text = "Hot Key";
			HIDWindowHotKeyRadioButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			HIDWindowHotKeyRadioButton.UseVisualStyleBackColor = true;
			HIDWindowHotKeyRadioButton.CheckedChanged += new System.EventHandler(AnyEnableCheckBox_CheckedChanged);
			//
			//HIDHotKeyTextBox
			//
			HIDHotKeyTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			HIDHotKeyTextBox.Location = new System.Drawing.Point(128, 3);
			HIDHotKeyTextBox.Name = "HIDHotKeyTextBox";
			HIDHotKeyTextBox.Size = new System.Drawing.Size(375, 20);
			HIDHotKeyTextBox.TabIndex = 8;
			HIDHotKeyTextBox.TextChanged += new System.EventHandler(AnyTextBox_TextChanged);
			//
			//HIDWindowTitleRadioButton
			//
			HIDWindowTitleRadioButton.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
			HIDWindowTitleRadioButton.Dock = System.Windows.Forms.DockStyle.Fill;
			HIDWindowTitleRadioButton.Location = new System.Drawing.Point(3, 29);
			HIDWindowTitleRadioButton.Name = "HIDWindowTitleRadioButton";
			HIDWindowTitleRadioButton.Size = new System.Drawing.Size(119, 20);
			HIDWindowTitleRadioButton.TabIndex = 7;
			HIDWindowTitleRadioButton.TabStop = true;
			HIDWindowTitleRadioButton.Text = "Window Title";
			HIDWindowTitleRadioButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			HIDWindowTitleRadioButton.UseVisualStyleBackColor = true;
			HIDWindowTitleRadioButton.CheckedChanged += new System.EventHandler(AnyEnableCheckBox_CheckedChanged);
			//
			//HIDWindowTitleTextBox
			//
			HIDWindowTitleTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			HIDWindowTitleTextBox.Location = new System.Drawing.Point(128, 29);
			HIDWindowTitleTextBox.Name = "HIDWindowTitleTextBox";
			HIDWindowTitleTextBox.Size = new System.Drawing.Size(375, 20);
			HIDWindowTitleTextBox.TabIndex = 9;
			HIDWindowTitleTextBox.TextChanged += new System.EventHandler(AnyTextBox_TextChanged);
			//
			//DNCInputGroupBox
			//
			SecureHIDTableLayoutPanel.SetColumnSpan(DNCInputGroupBox, 4);
			DNCInputGroupBox.Controls.Add(tableLayoutPanel2);
			DNCInputGroupBox.Dock = System.Windows.Forms.DockStyle.Fill;
			DNCInputGroupBox.Location = new System.Drawing.Point(0, 185);
			DNCInputGroupBox.Margin = new System.Windows.Forms.Padding(0);
			DNCInputGroupBox.Name = "DNCInputGroupBox";
			DNCInputGroupBox.Size = new System.Drawing.Size(512, 70);
			DNCInputGroupBox.TabIndex = 15;
			DNCInputGroupBox.TabStop = false;
			DNCInputGroupBox.Text = "DNC Input";
			//
			//tableLayoutPanel2
			//
			tableLayoutPanel2.ColumnCount = 2;
			tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125f));
			tableLayoutPanel2.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100f));
			tableLayoutPanel2.Controls.Add(DNCWindowHotKeyRadioButton, 0, 0);
			tableLayoutPanel2.Controls.Add(DNCHotKeyTextBox, 1, 0);
			tableLayoutPanel2.Controls.Add(DNCWindowTitleRadioButton, 0, 1);
			tableLayoutPanel2.Controls.Add(DNCWindowTitleTextBox, 1, 1);
			tableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill;
			tableLayoutPanel2.Location = new System.Drawing.Point(3, 16);
			tableLayoutPanel2.Margin = new System.Windows.Forms.Padding(0);
			tableLayoutPanel2.Name = "tableLayoutPanel2";
			tableLayoutPanel2.RowCount = 2;
			tableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle());
			tableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle());
			tableLayoutPanel2.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20f));
			tableLayoutPanel2.Size = new System.Drawing.Size(506, 51);
			tableLayoutPanel2.TabIndex = 0;
			//
			//DNCWindowHotKeyRadioButton
			//
			DNCWindowHotKeyRadioButton.AutoSize = true;
			DNCWindowHotKeyRadioButton.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
			DNCWindowHotKeyRadioButton.Dock = System.Windows.Forms.DockStyle.Fill;
			DNCWindowHotKeyRadioButton.Location = new System.Drawing.Point(3, 3);
			DNCWindowHotKeyRadioButton.Name = "DNCWindowHotKeyRadioButton";
			DNCWindowHotKeyRadioButton.Size = new System.Drawing.Size(119, 20);
			DNCWindowHotKeyRadioButton.TabIndex = 6;
			DNCWindowHotKeyRadioButton.TabStop = true;
			DNCWindowHotKeyRadioButton.Text = "Hot Key";
			DNCWindowHotKeyRadioButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			DNCWindowHotKeyRadioButton.UseVisualStyleBackColor = true;
			DNCWindowHotKeyRadioButton.CheckedChanged += new System.EventHandler(AnyEnableCheckBox_CheckedChanged);
			//
			//DNCHotKeyTextBox
			//
			DNCHotKeyTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			DNCHotKeyTextBox.Location = new System.Drawing.Point(128, 3);
			DNCHotKeyTextBox.Name = "DNCHotKeyTextBox";
			DNCHotKeyTextBox.Size = new System.Drawing.Size(375, 20);
			DNCHotKeyTextBox.TabIndex = 8;
			DNCHotKeyTextBox.TextChanged += new System.EventHandler(AnyTextBox_TextChanged);
			//
			//DNCWindowTitleRadioButton
			//
			DNCWindowTitleRadioButton.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
			DNCWindowTitleRadioButton.Dock = System.Windows.Forms.DockStyle.Fill;
			DNCWindowTitleRadioButton.Location = new System.Drawing.Point(3, 29);
			DNCWindowTitleRadioButton.Name = "DNCWindowTitleRadioButton";
			DNCWindowTitleRadioButton.Size = new System.Drawing.Size(119, 20);
			DNCWindowTitleRadioButton.TabIndex = 7;
			DNCWindowTitleRadioButton.TabStop = true;
			DNCWindowTitleRadioButton.Text = "Window Title";
			DNCWindowTitleRadioButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			DNCWindowTitleRadioButton.UseVisualStyleBackColor = true;
			DNCWindowTitleRadioButton.CheckedChanged += new System.EventHandler(AnyEnableCheckBox_CheckedChanged);
			//
			//DNCWindowTitleTextBox
			//
			DNCWindowTitleTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			DNCWindowTitleTextBox.Location = new System.Drawing.Point(128, 29);
			DNCWindowTitleTextBox.Name = "DNCWindowTitleTextBox";
			DNCWindowTitleTextBox.Size = new System.Drawing.Size(375, 20);
			DNCWindowTitleTextBox.TabIndex = 9;
			DNCWindowTitleTextBox.TextChanged += new System.EventHandler(AnyTextBox_TextChanged);
			//
			//WatchFolderCheckBox
			//
			WatchFolderCheckBox.AutoSize = true;
			WatchFolderCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
			WatchFolderCheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
			WatchFolderCheckBox.Location = new System.Drawing.Point(3, 278);
			WatchFolderCheckBox.Name = "WatchFolderCheckBox";
			WatchFolderCheckBox.Size = new System.Drawing.Size(119, 20);
			WatchFolderCheckBox.TabIndex = 16;
			WatchFolderCheckBox.Text = "Watch Folder";
			WatchFolderCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			WatchFolderCheckBox.UseVisualStyleBackColor = true;
			WatchFolderCheckBox.CheckedChanged += new System.EventHandler(AnyEnableCheckBox_CheckedChanged);
			//
			//SelectFolderCheckBox
			//
			SelectFolderCheckBox.AutoSize = true;
			SelectFolderCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight;
			SelectFolderCheckBox.Dock = System.Windows.Forms.DockStyle.Fill;
			SelectFolderCheckBox.Location = new System.Drawing.Point(3, 304);
			SelectFolderCheckBox.Name = "SelectFolderCheckBox";
			SelectFolderCheckBox.Size = new System.Drawing.Size(119, 20);
			SelectFolderCheckBox.TabIndex = 17;
			SelectFolderCheckBox.Text = "Select Folder";
			SelectFolderCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			SelectFolderCheckBox.UseVisualStyleBackColor = true;
			SelectFolderCheckBox.CheckedChanged += new System.EventHandler(AnyEnableCheckBox_CheckedChanged);
			//
			//WatchFolderTextBox
			//
			SecureHIDTableLayoutPanel.SetColumnSpan(WatchFolderTextBox, 3);
			WatchFolderTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			WatchFolderTextBox.Location = new System.Drawing.Point(128, 278);
			WatchFolderTextBox.Name = "WatchFolderTextBox";
			WatchFolderTextBox.Size = new System.Drawing.Size(381, 20);
			WatchFolderTextBox.TabIndex = 18;
			WatchFolderTextBox.TextChanged += new System.EventHandler(AnyTextBox_TextChanged);
			//
			//SelectFolderTextBox
			//
			SecureHIDTableLayoutPanel.SetColumnSpan(SelectFolderTextBox, 3);
			SelectFolderTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
			SelectFolderTextBox.Location = new System.Drawing.Point(128, 304);
			SelectFolderTextBox.Name = "SelectFolderTextBox";
			SelectFolderTextBox.Size = new System.Drawing.Size(381, 20);
			SelectFolderTextBox.TabIndex = 19;
			SelectFolderTextBox.TextChanged += new System.EventHandler(AnyTextBox_TextChanged);
			//
			//SecureHIDPollTimersControl
			//
			SecureHIDTableLayoutPanel.SetColumnSpan(this.SecureHIDPollTimersControl, 3);
			this.SecureHIDPollTimersControl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SecureHIDPollTimersControl.Location = new System.Drawing.Point(0, 46);
			this.SecureHIDPollTimersControl.Margin = new System.Windows.Forms.Padding(0);
			this.SecureHIDPollTimersControl.Name = "SecureHIDPollTimersControl";
			this.SecureHIDPollTimersControl.Size = new System.Drawing.Size(317, 49);
			this.SecureHIDPollTimersControl.TabIndex = 20;
			this.SecureHIDPollTimersControl.SettingsChanged += new System.EventHandler(AnyControl_SettingsChanged);
			//
			//SecureHIDTabControl
			//
			SecureHIDTabControl.Controls.Add(MachineConnectionTabPage);
			SecureHIDTabControl.Controls.Add(Tag1To10TabPage);
			SecureHIDTabControl.Controls.Add(Tag11To20TabPage);
			SecureHIDTabControl.Controls.Add(Tag21To30TabPage);
			SecureHIDTabControl.Controls.Add(Tag31To40TabPage);
			SecureHIDTabControl.Controls.Add(Tag41To50TabPage);
			SecureHIDTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
			SecureHIDTabControl.Location = new System.Drawing.Point(0, 0);
			SecureHIDTabControl.Margin = new System.Windows.Forms.Padding(0);
			SecureHIDTabControl.Name = "SecureHIDTabControl";
			SecureHIDTabControl.SelectedIndex = 0;
			SecureHIDTabControl.Size = new System.Drawing.Size(520, 510);
			SecureHIDTabControl.TabIndex = 0;
			//
			//Tag11To20TabPage
			//
			Tag11To20TabPage.BackColor = System.Drawing.SystemColors.Control;
			Tag11To20TabPage.Controls.Add(Regex11To20Control);
			Tag11To20TabPage.Location = new System.Drawing.Point(4, 22);
			Tag11To20TabPage.Margin = new System.Windows.Forms.Padding(0);
			Tag11To20TabPage.Name = "Tag11To20TabPage";
			Tag11To20TabPage.Size = new System.Drawing.Size(512, 484);
			Tag11To20TabPage.TabIndex = 2;
			Tag11To20TabPage.Text = "Regex 11 - 20";
			//
			//Regex11To20Control
			//
			Regex11To20Control.Dock = System.Windows.Forms.DockStyle.Fill;
			Regex11To20Control.Location = new System.Drawing.Point(0, 0);
			Regex11To20Control.Margin = new System.Windows.Forms.Padding(0);
			Regex11To20Control.Name = "Regex11To20Control";
			Regex11To20Control.RowLabels.AddRange(new string[] {
	"Regex 11",
	"Regex 12",
	"Regex 13",
	"Regex 14",
	"Regex 15",
	"Regex 16",
	"Regex 17",
	"Regex 18",
	"Regex 19",
	"Regex 20"
});
			Regex11To20Control.Size = new System.Drawing.Size(512, 484);
			Regex11To20Control.TabIndex = 0;
			Regex11To20Control.SettingsChanged += new System.EventHandler(AnyControl_SettingsChanged);
			Regex11To20Control.RegexTest += new RegexTagControl.RegexTestHandler(RegexControl_RegexTest);
			//
			//Tag21To30TabPage
			//
			Tag21To30TabPage.BackColor = System.Drawing.SystemColors.Control;
			Tag21To30TabPage.Controls.Add(Regex21To30Control);
			Tag21To30TabPage.Location = new System.Drawing.Point(4, 22);
			Tag21To30TabPage.Margin = new System.Windows.Forms.Padding(0);
			Tag21To30TabPage.Name = "Tag21To30TabPage";
			Tag21To30TabPage.Size = new System.Drawing.Size(512, 484);
			Tag21To30TabPage.TabIndex = 3;
			Tag21To30TabPage.Text = "Regex 21 - 30";
			//
			//Regex21To30Control
			//
			Regex21To30Control.Dock = System.Windows.Forms.DockStyle.Fill;
			Regex21To30Control.Location = new System.Drawing.Point(0, 0);
			Regex21To30Control.Margin = new System.Windows.Forms.Padding(0);
			Regex21To30Control.Name = "Regex21To30Control";
			Regex21To30Control.RowLabels.AddRange(new string[] {
	"Regex 21",
	"Regex 22",
	"Regex 23",
	"Regex 24",
	"Regex 25",
	"Regex 26",
	"Regex 27",
	"Regex 28",
	"Regex 29",
	"Regex 30"
});
			Regex21To30Control.Size = new System.Drawing.Size(512, 484);
			Regex21To30Control.TabIndex = 1;
			Regex21To30Control.SettingsChanged += new System.EventHandler(AnyControl_SettingsChanged);
			Regex21To30Control.RegexTest += new RegexTagControl.RegexTestHandler(RegexControl_RegexTest);
			//
			//Tag31To40TabPage
			//
			Tag31To40TabPage.BackColor = System.Drawing.SystemColors.Control;
			Tag31To40TabPage.Controls.Add(Regex31To40Control);
			Tag31To40TabPage.Location = new System.Drawing.Point(4, 22);
			Tag31To40TabPage.Margin = new System.Windows.Forms.Padding(0);
			Tag31To40TabPage.Name = "Tag31To40TabPage";
			Tag31To40TabPage.Size = new System.Drawing.Size(512, 484);
			Tag31To40TabPage.TabIndex = 4;
			Tag31To40TabPage.Text = "Regex 31 - 40";
			//
			//Regex31To40Control
			//
			Regex31To40Control.Dock = System.Windows.Forms.DockStyle.Fill;
			Regex31To40Control.Location = new System.Drawing.Point(0, 0);
			Regex31To40Control.Margin = new System.Windows.Forms.Padding(0);
			Regex31To40Control.Name = "Regex31To40Control";
			Regex31To40Control.RowLabels.AddRange(new string[] {
	"Regex 31",
	"Regex 32",
	"Regex 33",
	"Regex 34",
	"Regex 35",
	"Regex 36",
	"Regex 37",
	"Regex 38",
	"Regex 39",
	"Regex 40"
});
			Regex31To40Control.Size = new System.Drawing.Size(512, 484);
			Regex31To40Control.TabIndex = 1;
			Regex31To40Control.SettingsChanged += new System.EventHandler(AnyControl_SettingsChanged);
			Regex31To40Control.RegexTest += new RegexTagControl.RegexTestHandler(RegexControl_RegexTest);
			//
			//Tag41To50TabPage
			//
			Tag41To50TabPage.BackColor = System.Drawing.SystemColors.Control;
			Tag41To50TabPage.Controls.Add(Regex41To50Control);
			Tag41To50TabPage.Location = new System.Drawing.Point(4, 22);
			Tag41To50TabPage.Margin = new System.Windows.Forms.Padding(0);
			Tag41To50TabPage.Name = "Tag41To50TabPage";
			Tag41To50TabPage.Size = new System.Drawing.Size(512, 484);
			Tag41To50TabPage.TabIndex = 5;
			Tag41To50TabPage.Text = "Regex 41 - 50";
			//
			//Regex41To50Control
			//
			Regex41To50Control.Dock = System.Windows.Forms.DockStyle.Fill;
			Regex41To50Control.Location = new System.Drawing.Point(0, 0);
			Regex41To50Control.Margin = new System.Windows.Forms.Padding(0);
			Regex41To50Control.Name = "Regex41To50Control";
			Regex41To50Control.RowLabels.AddRange(new string[] {
	"Regex 41",
	"Regex 42",
	"Regex 43",
	"Regex 44",
	"Regex 45",
	"Regex 46",
	"Regex 47",
	"Regex 48",
	"Regex 49",
	"Regex 50"
});
			Regex41To50Control.Size = new System.Drawing.Size(512, 484);
			Regex41To50Control.TabIndex = 1;
			Regex41To50Control.SettingsChanged += new System.EventHandler(AnyControl_SettingsChanged);
			Regex41To50Control.RegexTest += new RegexTagControl.RegexTestHandler(RegexControl_RegexTest);
			//
			//SecureHIDConfigControl
			//
			AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
			AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			AutoScroll = true;
			AutoScrollMinSize = new System.Drawing.Size(500, 510);
			AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			Controls.Add(SecureHIDTabControl);
			Margin = new System.Windows.Forms.Padding(0);
			Name = "SecureHIDConfigControl";
			Size = new System.Drawing.Size(520, 510);
			Tag1To10TabPage.ResumeLayout(false);
			MachineConnectionTabPage.ResumeLayout(false);
			SecureHIDTableLayoutPanel.ResumeLayout(false);
			SecureHIDTableLayoutPanel.PerformLayout();
			HIDInputGroupBox.ResumeLayout(false);
			tableLayoutPanel1.ResumeLayout(false);
			tableLayoutPanel1.PerformLayout();
			DNCInputGroupBox.ResumeLayout(false);
			tableLayoutPanel2.ResumeLayout(false);
			tableLayoutPanel2.PerformLayout();
			SecureHIDTabControl.ResumeLayout(false);
			Tag11To20TabPage.ResumeLayout(false);
			Tag21To30TabPage.ResumeLayout(false);
			Tag31To40TabPage.ResumeLayout(false);
			Tag41To50TabPage.ResumeLayout(false);
			ResumeLayout(false);

		}
		#endregion

	}
}
