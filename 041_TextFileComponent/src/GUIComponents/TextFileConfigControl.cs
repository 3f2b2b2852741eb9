/*
 * A settings page for a text-file device: LoadConfiguration wraps the incoming DeviceConfig in a
 * TextFileConfig, shows or hides the extra tag tabs, and binds every editor to that one object.
 * The address box and read-from-end checkbox use WinForms data binding. The connection-status,
 * poll-timer and regex sub-controls receive fields of the same object by ref, so edits in any of
 * them change the config that FinalConfiguration later strips and returns. Edits raise
 * SettingsChanged except while a load is in progress.
 */
using System;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

using Predator.Strings;
using Predator.GUI;

using TextFileComponent.Configuration;

namespace TextFileComponent.GUIComponents
{
    public partial class TextFileConfigControl : UserControl, IConfigControl
    {
        /// <summary>
        /// Null until LoadConfiguration runs, so FinalConfiguration must not be called before a
        /// load.
        /// </summary>
        private TextFileConfig m_Config;
        /// <summary>
        /// Cleared during a load so that writes made by Bind, such as setting the address Text, do
        /// not raise SettingsChanged through the TextChanged handlers.
        /// </summary>
        private bool m_EventsFireFlag = true;

        public event EventHandler SettingsChanged;

        // Startup
        public TextFileConfigControl()
        {
            InitializeComponent();
        }

        bool IConfigControl.LoadConfiguration(DeviceConfig config, bool enterprise)
        {
            // prevent firing the changed event
            m_EventsFireFlag = false;

            // Update enterprise config display
            UpdateEnterpriseLayout(enterprise);
            // A new wrapper is built on every load, and Bind then rebinds all editors to it.
            m_Config = new TextFileConfig(config);

            // update the Gui
            Bind();

            // reenable event firing
            m_EventsFireFlag = true;

            return true;
        }

        bool IConfigControl.IsSettingsValid()
        {
            return true;
        }

        DeviceConfig IConfigControl.FinalConfiguration(DeviceConfig config)
        {
            // The config passed in is ignored; the result comes only from the edited wrapper.
            return m_Config.StripConfiguration();
        }

        private void UpdateEnterpriseLayout(bool enterprise)
        {
            // In enterprise mode nine more tabs are shown: tags 11 to 50 and thresholds 1 to 50.
            // Otherwise those same nine are removed.
            if (enterprise)
            {
                // Show the additional tag and threshold tabs
                TextFileTabControl.AddTab(Tag11To20TabPage);
                TextFileTabControl.AddTab(Tag21To30TabPage);
                TextFileTabControl.AddTab(Tag31To40TabPage);
                TextFileTabControl.AddTab(Tag41To50TabPage);
                TextFileTabControl.AddTab(ThresholdTag1To10TabPage);
                TextFileTabControl.AddTab(ThresholdTag11To20TabPage);
                TextFileTabControl.AddTab(ThresholdTag21To30TabPage);
                TextFileTabControl.AddTab(ThresholdTag31To40TabPage);
                TextFileTabControl.AddTab(ThresholdTag41To50TabPage);
            }
            else
            {
                // hide everything but the connection and first tag tab
                TextFileTabControl.RemoveTab(Tag11To20TabPage);
                TextFileTabControl.RemoveTab(Tag21To30TabPage);
                TextFileTabControl.RemoveTab(Tag31To40TabPage);
                TextFileTabControl.RemoveTab(Tag41To50TabPage);
                TextFileTabControl.RemoveTab(ThresholdTag1To10TabPage);
                TextFileTabControl.RemoveTab(ThresholdTag11To20TabPage);
                TextFileTabControl.RemoveTab(ThresholdTag21To30TabPage);
                TextFileTabControl.RemoveTab(ThresholdTag31To40TabPage);
                TextFileTabControl.RemoveTab(ThresholdTag41To50TabPage);
            }
        }
            
        private void ClearBinding()
        {
            // DataBindings.Add throws if the property is already bound, so old bindings are
            // cleared before a second load rebinds.
            MachineURLTextBox.DataBindings.Clear();
            ReadFromEndCheckBox.DataBindings.Clear();
        }

        private void Bind()
        {
            // Clear
            ClearBinding();

            // Values
            MachineURLTextBox.Text = m_Config.Address.Replace(@"file:///", "");
            ReadFromEndCheckBox.Checked = m_Config.ReadFromEndOnStart;

            // Bind
            MachineURLTextBox.DataBindings.Add("Text", m_Config, "Address", true, DataSourceUpdateMode.OnPropertyChanged);
            // OnPropertyChanged writes to the config on each change rather than when focus leaves
            // the control.
            ReadFromEndCheckBox.DataBindings.Add("Checked", m_Config, "ReadFromEndOnStart", true, DataSourceUpdateMode.OnPropertyChanged);

            TextFileConnectionMachineStatusControl.Bind(ref m_Config.ConnectionStatus);
            TextFilePollTimersControl.Bind(ref m_Config.PollTimers);

            // All five tag controls share one array, and the second argument is each control's
            // starting index. For example, offset 10 pairs with the rows labelled Regex 11 to 20.
            Regex1To10TagControl.Bind(ref m_Config.RegexConfiguration, 0);
            Regex11To20TagControl.Bind(ref m_Config.RegexConfiguration, 10);
            Regex21To30TagControl.Bind(ref m_Config.RegexConfiguration, 20);
            Regex31To40TagControl.Bind(ref m_Config.RegexConfiguration, 30);
            Regex41To50TagControl.Bind(ref m_Config.RegexConfiguration, 40);

            // Threshold controls share their own array with the same 0 to 40 offsets.
            Regex1To10ThresholdTagControl.Bind(ref m_Config.RegexThresholdConfiguration, 0);
            Regex11To20ThresholdTagControl.Bind(ref m_Config.RegexThresholdConfiguration, 10);
            Regex21To30ThresholdTagControl.Bind(ref m_Config.RegexThresholdConfiguration, 20);
            Regex31To40ThresholdTagControl.Bind(ref m_Config.RegexThresholdConfiguration, 30);
            Regex41To50ThresholdTagControl.Bind(ref m_Config.RegexThresholdConfiguration, 40);
        }

        public void OnSettingsChanged()
        {
            // Only trigger the event if flag is set
            if (SettingsChanged != null && m_EventsFireFlag)
            {
                SettingsChanged(this, EventArgs.Empty);
            }
        }

        private void AnyTextBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            OnSettingsChanged();
        }

        private void AnyNumericUpDown_ValueChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void AnyTextBox_TextChanged(object sender, EventArgs e)
        {
            OnSettingsChanged();
        }

        private void MachineURLTextBox_TextChanged(object sender, EventArgs e)
        {
            try {
                var validUrl = new Uri(MachineURLTextBox.Text);
            }
            catch(Exception) { }
        }

        private void AnyControl_SettingsChanged(object sender, EventArgs e)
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

        private string MachineURLTextBox_DoneTyping(object sender, string preProcessedText)
        {
            // The designer lists the template tokens, such as \LongYear, that the box highlights.
            // This handler returns the typed text after StringMethods.ReplaceAllDateTimeTemplates
            // has processed it.
            return StringMethods.ReplaceAllDateTimeTemplates(preProcessedText);
        }
    }
}
