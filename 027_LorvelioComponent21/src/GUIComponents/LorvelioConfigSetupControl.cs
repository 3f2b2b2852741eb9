/*
 * Edits one Lorvelio machine's settings. LoadConfiguration wraps the device config in a
 * LorvelioMachineConfig and hands each panel its part of it; three LorvelioRowsControl instances
 * cover the rows that no standard panel holds. The designer routes every panel's SettingsChanged
 * to AnyControl_SettingsChanged, which re-raises it from this control. IsSettingsValid and
 * FinalConfiguration read m_Config, so LoadConfiguration must have returned true before
 * FinalConfiguration is called.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.Standard_GUI;
using LorvelioComponent_21.Configuration;

namespace LorvelioComponent_21.GUIComponents
{
    /// <summary>
    /// Lorvelio machine settings: machine kind and side, poll speed, connection and machine state texts, the status
    /// override, counters, feed/spindle, digital I/O and macro variables (10, or 50 in the enterprise edition).
    /// Settings are valid when the machine kind is one the terminal knows.
    /// </summary>
    public partial class LorvelioConfigSetupControl : UserControl, IConfigControl
    {
        /// <summary>
        /// The one settings object that all panels are bound to; it stays null until
        /// LoadConfiguration gets a non-null config.
        /// </summary>
        private LorvelioMachineConfig m_Config;

        public LorvelioConfigSetupControl()
        {
            InitializeComponent();
        }

        public event EventHandler SettingsChanged;

        public bool LoadConfiguration(DeviceConfig machineConfig, bool enterprise)
        {
            if (machineConfig == null)
            {
                return false;
            }
            m_Config = new LorvelioMachineConfig(ref machineConfig);
            LorvelioMachineRows.BindMachine(m_Config);
            LorvelioPollTimersControl.Bind(ref m_Config.PollTimers);
            LorvelioConnectionMachineStatusControl.Bind(ref m_Config.ConnectionStatus);
            LorvelioMachineStatusControl.Bind(ref m_Config.MachineStatus);
            LorvelioOverrideRows.BindOverrides(m_Config);
            LorvelioCountersControl.Bind(ref m_Config.Counters);
            LorvelioSpindleFeedRapidControl.Bind(ref m_Config.SpindleAndFeed);
            LorvelioDigitalIOControl.Bind(ref m_Config.DigitalIO, 0);
            // Enterprise allows up to 50 variable rows, otherwise 10; BindVariables also stops at
            // the number of entries, so 30 entries in enterprise mode give 30 rows.
            LorvelioVariablesRows.BindVariables(m_Config.MacroVariables, enterprise ? 50 : 10);
            return true;
        }

        public bool IsSettingsValid()
        {
            // Lower-casing lets the choice-box text "Lathe" match "lathe"; with nothing loaded the
            // settings are invalid.
            return m_Config != null && new[] { "lathe", "mill", "grinder" }.Contains(m_Config.MachineKind.ToLower());
        }

        public DeviceConfig FinalConfiguration(DeviceConfig config)
        {
            // The passed config is not used; the saved config is built only from m_Config.
            return m_Config.MachineConfigToSave();
        }

        private void AnyControl_SettingsChanged(object sender, EventArgs e)
        {
            // Re-raised with this control as sender and empty args, so listeners see one source
            // whichever panel changed; the null check skips the call when nobody has subscribed.
            if (SettingsChanged != null)
            {
                SettingsChanged(this, EventArgs.Empty);
            }
        }
    }

    /// <summary>Rows of the Lorvelio settings that no standard panel holds: machine kind and side, the status override, macro variables.</summary>
    public class LorvelioRowsControl : ConfigRowsControl
    {
        /// <summary>
        /// Shared by the digital I/O and variable "on" rows.
        /// </summary>
        private static readonly string[] OnHighOrLow = { "on High (1)", "on Low (0)" };

        public void BindMachine(LorvelioMachineConfig config)
        {
            BeginRows("Machine", "");
            // The last argument names a property on the source object and must match a case in
            // CreateEditor to get a choice box.
            AddRow("Machine Kind", config, null, "MachineKind");
            AddRow("Right Or Single Machine", config, null, "RightOrSingleMachine");
            EndRows();
        }

        public void BindOverrides(LorvelioMachineConfig config)
        {
            BeginRows("Status override", "");
            AddRow("Override Type", config.Overrides, null, "StatusOverrideTypeAsString");
            // This row edits the machine status settings, not the overrides object.
            AddRow("Status To Override", config.MachineStatus, null, "StatusToOverride");
            AddRow("Digital I/O On", config.Overrides, null, "DigitalIOOverrideOn");
            AddRow("Digital I/O Address", config.Overrides, null, "DigitalIOOverrideAddress");
            AddRow("Digital I/O Type", config.Overrides, null, "DigitalIOOverrideAddressType");
            AddRow("Digital I/O Bit", config.Overrides, null, "DigitalIOOverrideBit");
            AddRow("Variable On", config.Overrides, null, "VariableOverrideOn");
            AddRow("Variable Number", config.Overrides, null, "VariableOverrideNumber");
            EndRows();
        }

        public void BindVariables(LorvelioVariablesConfig config, int count)
        {
            BeginRows("", "Variable", "Start", "End");
            // Stops at whichever limit is smaller: a count of 10 with 4 entries gives 4 rows.
            for (int i = 0; i < count && i < config.Entries.Count; i++)
            {
                // Labels count from 1, so entry 0 is shown as "Macro Variable 1".
                AddRow("Macro Variable " + (i + 1), config.Entries[i], "Enabled", "Variable", "Start", "End");
            }
            EndRows();
        }

        protected override Control CreateEditor(object source, string property)
        {
            switch (property)
            {
                case "MachineKind": return ChoiceBox(new[] { "Lathe", "Mill", "Grinder" });
                case "StatusOverrideTypeAsString": return ChoiceBox(new[] { "Disable", "Digital IO", "Macro Variable" });
                // "Cycle Stopped" comes first, followed by the states from
                // MachineStatusConfig.States.
                case "StatusToOverride": return ChoiceBox(new[] { "Cycle Stopped" }.Concat(MachineStatusConfig.States));
                case "DigitalIOOverrideOn":
                case "VariableOverrideOn": return ChoiceBox(OnHighOrLow);
                case "DigitalIOOverrideAddressType": return ChoiceBox(new[] { "Input", "Output" });
                // Gives 16 choices, from "Bit 0" through "Bit 15".
                case "DigitalIOOverrideBit": return ChoiceBox(Enumerable.Range(0, 16).Select(b => "Bit " + b));
                // Any property without a case here gets null.
                default: return null;
            }
        }
    }
}
