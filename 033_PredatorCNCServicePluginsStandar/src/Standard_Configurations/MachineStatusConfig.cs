/*
 * Exposes the per-state message keys and the status override settings of the device configuration
 * as properties, each keyed by its own property name through KeyedConfig's Flag and Text. The
 * states come in triples of Enable, Start and End, in the order of States, and EntriesToSave is
 * derived from these properties by reflection. StatusToOverrideAsState turns the stored override
 * text into a MachineState on each read and falls back to Unknown.
 */
using System;
using System.Collections.Generic;
using Predator.CNCService.Plugins.State_Machines;

namespace Predator.CNCService.Plugins.Standard_Configurations
{
    /// <summary>
    /// The messages sent when the machine enters and leaves each state (Enable, Start, End per state), and the
    /// status override: which status (StatusToOverride, a MachineState name) an override reports, and how.
    /// </summary>
    public class MachineStatusConfig : KeyedConfig
    {
        /// <summary>The states with messages, each with the properties Enable&lt;state&gt;, Start&lt;state&gt;, End&lt;state&gt;.</summary>
        public static readonly string[] States =
        {
            "Alarm", "Auto", "Cycle", "Edit", "EmergencyStop", "FeedHold", "FenceBroken", "HandBroken", "Handle", "Idle",
            "Jog", "MDI", "Manual", "Override", "Paused", "SingleBlock", "TeachPendant",
        };

        /// <summary>
        /// The 17 states give 51 keys, and OverrideType and StatusToOverride bring the total to 53.
        /// StatusToOverrideAsState has no setter and stores nothing, so it is left out.
        /// </summary>
        public static readonly List<string> EntriesToSave = KeysOf(typeof(MachineStatusConfig));

        /// <summary>
        /// Keeps only the shared configuration, and every value is read on demand.
        /// </summary>
        public MachineStatusConfig(ref DeviceConfig config)
            : base(config)
        {
        }

        /// <summary>
        /// Uses the key "EnableAlarm", and a missing key reads as false. Texts such as StartAlarm
        /// read empty until set.
        /// </summary>
        public bool EnableAlarm { get { return Flag(); } set { Flag(value); } }
        public string StartAlarm { get { return Text(); } set { Text(value); } }
        public string EndAlarm { get { return Text(); } set { Text(value); } }
        /// <summary>
        /// Auto follows the same pattern, with the keys "EnableAuto", "StartAuto" and "EndAuto".
        /// </summary>
        public bool EnableAuto { get { return Flag(); } set { Flag(value); } }
        public string StartAuto { get { return Text(); } set { Text(value); } }
        public string EndAuto { get { return Text(); } set { Text(value); } }
        public bool EnableCycle { get { return Flag(); } set { Flag(value); } }
        public string StartCycle { get { return Text(); } set { Text(value); } }
        public string EndCycle { get { return Text(); } set { Text(value); } }
        public bool EnableEdit { get { return Flag(); } set { Flag(value); } }
        public string StartEdit { get { return Text(); } set { Text(value); } }
        public string EndEdit { get { return Text(); } set { Text(value); } }
        public bool EnableEmergencyStop { get { return Flag(); } set { Flag(value); } }
        public string StartEmergencyStop { get { return Text(); } set { Text(value); } }
        public string EndEmergencyStop { get { return Text(); } set { Text(value); } }
        public bool EnableFeedHold { get { return Flag(); } set { Flag(value); } }
        public string StartFeedHold { get { return Text(); } set { Text(value); } }
        public string EndFeedHold { get { return Text(); } set { Text(value); } }
        public bool EnableFenceBroken { get { return Flag(); } set { Flag(value); } }
        public string StartFenceBroken { get { return Text(); } set { Text(value); } }
        public string EndFenceBroken { get { return Text(); } set { Text(value); } }
        public bool EnableHandBroken { get { return Flag(); } set { Flag(value); } }
        public string StartHandBroken { get { return Text(); } set { Text(value); } }
        public string EndHandBroken { get { return Text(); } set { Text(value); } }
        public bool EnableHandle { get { return Flag(); } set { Flag(value); } }
        public string StartHandle { get { return Text(); } set { Text(value); } }
        public string EndHandle { get { return Text(); } set { Text(value); } }
        public bool EnableIdle { get { return Flag(); } set { Flag(value); } }
        public string StartIdle { get { return Text(); } set { Text(value); } }
        public string EndIdle { get { return Text(); } set { Text(value); } }
        public bool EnableJog { get { return Flag(); } set { Flag(value); } }
        public string StartJog { get { return Text(); } set { Text(value); } }
        public string EndJog { get { return Text(); } set { Text(value); } }
        public bool EnableMDI { get { return Flag(); } set { Flag(value); } }
        public string StartMDI { get { return Text(); } set { Text(value); } }
        public string EndMDI { get { return Text(); } set { Text(value); } }
        public bool EnableManual { get { return Flag(); } set { Flag(value); } }
        public string StartManual { get { return Text(); } set { Text(value); } }
        public string EndManual { get { return Text(); } set { Text(value); } }
        /// <summary>
        /// The Override state has its own Enable, Start and End texts, separate from OverrideType
        /// and StatusToOverride below.
        /// </summary>
        public bool EnableOverride { get { return Flag(); } set { Flag(value); } }
        public string StartOverride { get { return Text(); } set { Text(value); } }
        public string EndOverride { get { return Text(); } set { Text(value); } }
        public bool EnablePaused { get { return Flag(); } set { Flag(value); } }
        public string StartPaused { get { return Text(); } set { Text(value); } }
        public string EndPaused { get { return Text(); } set { Text(value); } }
        public bool EnableSingleBlock { get { return Flag(); } set { Flag(value); } }
        public string StartSingleBlock { get { return Text(); } set { Text(value); } }
        public string EndSingleBlock { get { return Text(); } set { Text(value); } }
        public bool EnableTeachPendant { get { return Flag(); } set { Flag(value); } }
        public string StartTeachPendant { get { return Text(); } set { Text(value); } }
        /// <summary>
        /// TeachPendant closes the States list. Each state's properties use the state name as the
        /// suffix of their keys.
        /// </summary>
        public string EndTeachPendant { get { return Text(); } set { Text(value); } }

        /// <summary>How a status override is detected (e.g. "Disabled").</summary>
        public string OverrideType { get { return Text(); } set { Text(value); } }

        /// <summary>The name of the MachineState an override reports.</summary>
        public string StatusToOverride { get { return Text(); } set { Text(value); } }

        /// <summary>StatusToOverride as a state; Unknown when it names none.</summary>
        public MachineState StatusToOverrideAsState
        {
            // Parsed again on every read, so a change to StatusToOverride shows at once.
            get
            {
                MachineState state;
                // Spaces are removed and case is ignored, so "feed hold" becomes "feedhold" and
                // matches a member named FeedHold if MachineState has one. Empty text, which is
                // what a missing key reads as, fails to parse and yields Unknown. Enum.TryParse
                // also accepts numeric text, so "2" gives the state whose value is 2.
                return Enum.TryParse(StatusToOverride.Replace(" ", string.Empty), true, out state) ? state : MachineState.Unknown;
            }
        }
    }
}
