/*
 * Lists the machine state messages of a MachineStatusConfig as rows of start and end texts, one
 * row for each state in MachineStatusConfig.States that passes Shown. Bind rebuilds a map from
 * each MachineState to the row control AddRow returns. SetOverrideStateHighlights later recolours
 * those same controls, so it acts only on the rows of the latest Bind.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.State_Machines;

namespace Predator.CNCService.Plugins.Standard_GUI
{
    /// <summary>
    /// The machine state messages of a MachineStatusConfig, one row per state whose Show&lt;state&gt; is set.
    /// The rows of the states a program override reports can be coloured with OverrideStatusColor.
    /// </summary>
    public class MachineStatusControl : ConfigRowsControl
    {
        /// <summary>
        /// Filled by Bind and read by SetOverrideStateHighlights; keys are the states parsed from
        /// the names in MachineStatusConfig.States.
        /// </summary>
        private readonly Dictionary<MachineState, Control> m_Rows = new Dictionary<MachineState, Control>();

        public MachineStatusControl()
        {
            AlarmText = "Alarm";
            // Used for highlighted rows; other rows get SystemColors.ControlText.
            OverrideStatusColor = Color.Green;
        }

        /// <summary>
        /// Every Show flag starts true except FenceBroken, HandBroken and TeachPendant, which start
        /// false.
        /// </summary>
        public bool ShowAlarm { get; set; } = true;
        public bool ShowAuto { get; set; } = true;
        public bool ShowCycle { get; set; } = true;
        public bool ShowEdit { get; set; } = true;
        public bool ShowEmergencyStop { get; set; } = true;
        public bool ShowFeedHold { get; set; } = true;
        public bool ShowFenceBroken { get; set; }
        public bool ShowHandBroken { get; set; }
        public bool ShowHandle { get; set; } = true;
        public bool ShowIdle { get; set; } = true;
        public bool ShowInitToIdle { get; set; } = true;
        public bool ShowJog { get; set; } = true;
        public bool ShowMDI { get; set; } = true;
        public bool ShowManual { get; set; } = true;
        public bool ShowOverride { get; set; } = true;
        public bool ShowPaused { get; set; } = true;
        public bool ShowSingleBlock { get; set; } = true;
        public bool ShowTeachPendant { get; set; }

        /// <summary>Label of the alarm row.</summary>
        public string AlarmText { get; set; }
        public List<string> OverrideOptions { get; set; }
        public Color OverrideStatusColor { get; set; }
        public string StatusOverrideType { get; set; }
        public string StatusToOverride { get; set; }
        public bool StatusToOverrideEnabled { get; set; }

        public void Bind(ref MachineStatusConfig config)
        {
            // Clearing drops the controls of an earlier Bind, so highlighting never touches rows
            // that are no longer shown.
            m_Rows.Clear();
            BeginRows("Machine state", "Start", "End");
            // Rows follow the order of MachineStatusConfig.States.
            foreach (string state in MachineStatusConfig.States.Where(Shown))
            {
                // Only the alarm row takes its label from AlarmText; every other state is labelled
                // through Label.
                string label = state == "Alarm" ? AlarmText : Label(state);
                // The config property names come from the state name: "Cycle" binds EnableCycle,
                // StartCycle and EndCycle. Enum.Parse throws ArgumentException for a name that is
                // no MachineState member.
                m_Rows[(MachineState)System.Enum.Parse(typeof(MachineState), state)] = AddRow(label, config, "Enable" + state, "Start" + state, "End" + state);
            }
            EndRows();
        }

        /// <summary>Colours the rows of the given states with OverrideStatusColor, and the others as usual.</summary>
        public void SetOverrideStateHighlights(List<MachineState> states)
        {
            foreach (KeyValuePair<MachineState, Control> row in m_Rows)
            {
                // A null list resets every row to ControlText. A list holding only
                // MachineState.Cycle colours just the Cycle row, if it is shown.
                row.Value.ForeColor = states != null && states.Contains(row.Key) ? OverrideStatusColor : SystemColors.ControlText;
            }
        }
    }
}
