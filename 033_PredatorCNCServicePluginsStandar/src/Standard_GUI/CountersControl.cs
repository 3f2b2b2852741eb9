/*
 * Builds the counters panel from CountersConfig's StartEndItems and HighLowItems lists, adding one
 * bound row per item unless the matching Show property is false, then adds the part count and
 * counter name rows. Row labels and property names are formed from each item string, so the config
 * must expose Enable, Start/End or High/Low properties named after it.
 */
using Predator.CNCService.Plugins.Standard_Configurations;

namespace Predator.CNCService.Plugins.Standard_GUI
{
    /// <summary>The value and signal messages of a CountersConfig, one row per item whose Show&lt;item&gt; is set.</summary>
    public class CountersControl : ConfigRowsControl
    {
        /// <summary>
        /// All flags default to true. Shown finds them by reflection as Show plus the item name,
        /// and an item with no such flag is always shown.
        /// </summary>
        public bool ShowProgramNumber { get; set; } = true;
        public bool ShowProgramName { get; set; } = true;
        public bool ShowToolNumber { get; set; } = true;
        public bool ShowLineNumber { get; set; } = true;
        public bool ShowLineLabel { get; set; } = true;
        public bool ShowPartID { get; set; } = true;
        public bool ShowPalletID { get; set; } = true;
        public bool ShowOperatorID { get; set; } = true;
        public bool ShowSetupID { get; set; } = true;
        public bool ShowMaintenanceID { get; set; } = true;
        public bool ShowMaterial { get; set; } = true;
        public bool ShowWorkHoldingID { get; set; } = true;
        public bool ShowWorkOffset { get; set; } = true;
        public bool ShowFunctionalMode { get; set; } = true;
        public bool ShowOffsetDiameter { get; set; } = true;
        public bool ShowOffsetLength { get; set; } = true;
        public bool ShowControlPower { get; set; } = true;
        public bool ShowEndOfAuxiliaryBar { get; set; } = true;
        public bool ShowEndOfPrimaryBar { get; set; } = true;
        public bool ShowLinePower { get; set; } = true;
        public bool ShowLoaded { get; set; } = true;
        public bool ShowOperating { get; set; } = true;
        public bool ShowPowerState { get; set; } = true;
        public bool ShowPowered { get; set; } = true;
        public bool ShowWorking { get; set; } = true;
        public bool ShowPartCount { get; set; } = true;
        public bool ShowNameOfCounter { get; set; } = true;

        public void Bind(ref CountersConfig config)
        {
            BeginRows("Counter", "Start / High", "End / Low");
            foreach (string item in CountersConfig.StartEndItems)
            {
                // An item named "LengthOffset" checks ShowOffsetLength, labels its row "Length
                // Offset" and binds EnableLengthOffset, StartLengthOffset and EndLengthOffset.
                if (Shown(item.Replace("DiameterOffset", "OffsetDiameter").Replace("LengthOffset", "OffsetLength")))
                {
                    AddRow(Label(item), config, "Enable" + item, "Start" + item, "End" + item);
                }
            }
            foreach (string item in CountersConfig.HighLowItems)
            {
                if (Shown(item))
                {
                    AddRow(Label(item), config, "Enable" + item, "High" + item, "Low" + item);
                }
            }
            if (ShowPartCount)
            {
                // This row has only one editor, so it leaves the End / Low column empty.
                AddRow("Part Count", config, "EnablePartCount", "PartCount");
            }
            if (ShowNameOfCounter)
            {
                // There is no enable property, so the name box is never greyed out.
                AddRow("Counter Name", config, null, "PartCounterName");
            }
            EndRows();
        }
    }
}
