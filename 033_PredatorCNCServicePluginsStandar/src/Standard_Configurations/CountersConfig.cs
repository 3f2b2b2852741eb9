/*
 * Maps the device configuration's keys for value-change messages onto typed properties, one key
 * per property and named exactly as the property. Each getter and setter calls Flag or Text from
 * KeyedConfig, whose caller-member-name parameter turns the property name into the key, so this
 * object stores nothing and every access goes straight to the shared configuration. EntriesToSave
 * is built by reflection from these same properties, so the list of keys to save follows the
 * property list without being kept by hand. Renaming a property renames its key, and a value
 * already stored under the old name is no longer read.
 */
using System.Collections.Generic;

namespace Predator.CNCService.Plugins.Standard_Configurations
{
    /// <summary>
    /// Messages for values a machine reports: program, tool, line, IDs and offsets (Enable, Start sent with the
    /// new value, End with the old one), on/off signals (Enable, High, Low) and the part count.
    /// </summary>
    public class CountersConfig : KeyedConfig
    {
        /// <summary>The values with Enable, Start and End texts.</summary>
        public static readonly string[] StartEndItems = { "ProgramNumber", "ProgramName", "ToolNumber", "LineNumber", "LineLabel", "PartID", "PalletID", "OperatorID", "SetupID", "MaintenanceID", "Material", "WorkHoldingID", "WorkOffset", "FunctionalMode", "DiameterOffset", "LengthOffset" };

        /// <summary>The on/off signals with Enable, High and Low texts.</summary>
        public static readonly string[] HighLowItems = { "ControlPower", "EndOfAuxiliaryBar", "EndOfPrimaryBar", "LinePower", "Loaded", "Operating", "PowerState", "Powered", "Working" };

        /// <summary>
        /// Holds the name of every public settable property declared here: 16 StartEndItems times
        /// three, 9 HighLowItems times three, plus EnablePartCount, PartCount and PartCounterName,
        /// which makes 78 keys. A new property with a setter joins the list by itself, and one
        /// without a setter is left out.
        /// </summary>
        public static readonly List<string> EntriesToSave = KeysOf(typeof(CountersConfig));

        /// <summary>
        /// The section keeps only the configuration, through the base class, and reads nothing at
        /// construction.
        /// </summary>
        public CountersConfig(ref DeviceConfig config)
            : base(config)
        {
        }

        /// <summary>
        /// Flag() receives "EnableProgramNumber" as its key. When the configuration has no such key
        /// the getter returns false, and the setter writes the bool under the same name.
        /// </summary>
        public bool EnableProgramNumber { get { return Flag(); } set { Flag(value); } }
        /// <summary>
        /// Text() gets "StartProgramNumber" as its key and returns empty when that key is missing.
        /// Setting null stores an empty string instead.
        /// </summary>
        public string StartProgramNumber { get { return Text(); } set { Text(value); } }
        public string EndProgramNumber { get { return Text(); } set { Text(value); } }
        public bool EnableProgramName { get { return Flag(); } set { Flag(value); } }
        public string StartProgramName { get { return Text(); } set { Text(value); } }
        public string EndProgramName { get { return Text(); } set { Text(value); } }
        /// <summary>
        /// Each name in StartEndItems has this same triple of Enable, Start and End, in the order
        /// of that array.
        /// </summary>
        public bool EnableToolNumber { get { return Flag(); } set { Flag(value); } }
        public string StartToolNumber { get { return Text(); } set { Text(value); } }
        public string EndToolNumber { get { return Text(); } set { Text(value); } }
        public bool EnableLineNumber { get { return Flag(); } set { Flag(value); } }
        public string StartLineNumber { get { return Text(); } set { Text(value); } }
        public string EndLineNumber { get { return Text(); } set { Text(value); } }
        public bool EnableLineLabel { get { return Flag(); } set { Flag(value); } }
        public string StartLineLabel { get { return Text(); } set { Text(value); } }
        public string EndLineLabel { get { return Text(); } set { Text(value); } }
        /// <summary>
        /// An item that was never saved reads as false with empty texts, so a fresh configuration
        /// reports every item disabled.
        /// </summary>
        public bool EnablePartID { get { return Flag(); } set { Flag(value); } }
        public string StartPartID { get { return Text(); } set { Text(value); } }
        public string EndPartID { get { return Text(); } set { Text(value); } }
        public bool EnablePalletID { get { return Flag(); } set { Flag(value); } }
        public string StartPalletID { get { return Text(); } set { Text(value); } }
        public string EndPalletID { get { return Text(); } set { Text(value); } }
        public bool EnableOperatorID { get { return Flag(); } set { Flag(value); } }
        public string StartOperatorID { get { return Text(); } set { Text(value); } }
        public string EndOperatorID { get { return Text(); } set { Text(value); } }
        public bool EnableSetupID { get { return Flag(); } set { Flag(value); } }
        public string StartSetupID { get { return Text(); } set { Text(value); } }
        public string EndSetupID { get { return Text(); } set { Text(value); } }
        public bool EnableMaintenanceID { get { return Flag(); } set { Flag(value); } }
        public string StartMaintenanceID { get { return Text(); } set { Text(value); } }
        public string EndMaintenanceID { get { return Text(); } set { Text(value); } }
        public bool EnableMaterial { get { return Flag(); } set { Flag(value); } }
        public string StartMaterial { get { return Text(); } set { Text(value); } }
        public string EndMaterial { get { return Text(); } set { Text(value); } }
        public bool EnableWorkHoldingID { get { return Flag(); } set { Flag(value); } }
        public string StartWorkHoldingID { get { return Text(); } set { Text(value); } }
        public string EndWorkHoldingID { get { return Text(); } set { Text(value); } }
        public bool EnableWorkOffset { get { return Flag(); } set { Flag(value); } }
        public string StartWorkOffset { get { return Text(); } set { Text(value); } }
        public string EndWorkOffset { get { return Text(); } set { Text(value); } }
        public bool EnableFunctionalMode { get { return Flag(); } set { Flag(value); } }
        public string StartFunctionalMode { get { return Text(); } set { Text(value); } }
        public string EndFunctionalMode { get { return Text(); } set { Text(value); } }
        /// <summary>
        /// The two offsets close the StartEndItems group; for example, DiameterOffset uses the keys
        /// "EnableDiameterOffset", "StartDiameterOffset" and "EndDiameterOffset".
        /// </summary>
        public bool EnableDiameterOffset { get { return Flag(); } set { Flag(value); } }
        public string StartDiameterOffset { get { return Text(); } set { Text(value); } }
        public string EndDiameterOffset { get { return Text(); } set { Text(value); } }
        public bool EnableLengthOffset { get { return Flag(); } set { Flag(value); } }
        public string StartLengthOffset { get { return Text(); } set { Text(value); } }
        public string EndLengthOffset { get { return Text(); } set { Text(value); } }
        /// <summary>
        /// The HighLowItems signals start here, in that array's order, with High and Low in place
        /// of Start and End; their keys are, for example, "HighControlPower" and "LowControlPower".
        /// </summary>
        public bool EnableControlPower { get { return Flag(); } set { Flag(value); } }
        public string HighControlPower { get { return Text(); } set { Text(value); } }
        public string LowControlPower { get { return Text(); } set { Text(value); } }
        public bool EnableEndOfAuxiliaryBar { get { return Flag(); } set { Flag(value); } }
        public string HighEndOfAuxiliaryBar { get { return Text(); } set { Text(value); } }
        public string LowEndOfAuxiliaryBar { get { return Text(); } set { Text(value); } }
        public bool EnableEndOfPrimaryBar { get { return Flag(); } set { Flag(value); } }
        public string HighEndOfPrimaryBar { get { return Text(); } set { Text(value); } }
        public string LowEndOfPrimaryBar { get { return Text(); } set { Text(value); } }
        public bool EnableLinePower { get { return Flag(); } set { Flag(value); } }
        public string HighLinePower { get { return Text(); } set { Text(value); } }
        public string LowLinePower { get { return Text(); } set { Text(value); } }
        public bool EnableLoaded { get { return Flag(); } set { Flag(value); } }
        public string HighLoaded { get { return Text(); } set { Text(value); } }
        public string LowLoaded { get { return Text(); } set { Text(value); } }
        public bool EnableOperating { get { return Flag(); } set { Flag(value); } }
        public string HighOperating { get { return Text(); } set { Text(value); } }
        public string LowOperating { get { return Text(); } set { Text(value); } }
        public bool EnablePowerState { get { return Flag(); } set { Flag(value); } }
        public string HighPowerState { get { return Text(); } set { Text(value); } }
        public string LowPowerState { get { return Text(); } set { Text(value); } }
        public bool EnablePowered { get { return Flag(); } set { Flag(value); } }
        public string HighPowered { get { return Text(); } set { Text(value); } }
        public string LowPowered { get { return Text(); } set { Text(value); } }
        public bool EnableWorking { get { return Flag(); } set { Flag(value); } }
        public string HighWorking { get { return Text(); } set { Text(value); } }
        /// <summary>
        /// LowWorking is the last High/Low key, and the part-count keys below belong to neither
        /// array.
        /// </summary>
        public string LowWorking { get { return Text(); } set { Text(value); } }
        /// <summary>
        /// The part count has its own shape: one flag, one text and a counter name, with no
        /// Start/End or High/Low pair.
        /// </summary>
        public bool EnablePartCount { get { return Flag(); } set { Flag(value); } }
        /// <summary>Text sent when the part count changes (\\Value, \\Delta).</summary>
        public string PartCount { get { return Text(); } set { Text(value); } }
        /// <summary>The controller's name of the part counter to read.</summary>
        public string PartCounterName { get { return Text(); } set { Text(value); } }
    }
}
