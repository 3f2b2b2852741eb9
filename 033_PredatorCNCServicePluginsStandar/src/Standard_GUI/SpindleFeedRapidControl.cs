/*
 * Lays out the feed, spindle and override settings of a SpindleFeedRapidConfig as rows under three
 * shared headers. Output rows put the output, the delta threshold and, for feed rate and spindle
 * speed, a maximum into those columns. Override rows use the first two columns for start and end
 * texts. Every row except Feed Rate Override is added only when its Show flag is set, and every
 * flag starts true.
 */
using Predator.CNCService.Plugins.Standard_Configurations;

namespace Predator.CNCService.Plugins.Standard_GUI
{
    /// <summary>The feed, spindle and load outputs and the override messages of a SpindleFeedRapidConfig.</summary>
    public class SpindleFeedRapidControl : ConfigRowsControl
    {
        public bool ShowFeedRate { get; set; } = true;
        public bool ShowSpindleSpeed { get; set; } = true;
        public bool ShowSpindleLoad { get; set; } = true;
        public bool ShowRapidOverride { get; set; } = true;
        public bool ShowPredatorStyleSpindleOverride { get; set; } = true;

        public void Bind(ref SpindleFeedRapidConfig config)
        {
            BeginRows("", "Output / Start", "Delta % / End", "Maximum");
            if (ShowFeedRate)
            {
                AddRow("Feed Rate", config, "FeedRateEnable", "FeedRateOutput", "FeedRateDeltaThreshold", "FeedRateMaximum");
            }
            if (ShowSpindleSpeed)
            {
                AddRow("Spindle Speed", config, "SpindleEnable", "SpindleOutput", "SpindleDeltaThreshold", "SpindleMaximum");
            }
            if (ShowSpindleLoad)
            {
                // Spindle load has no maximum, so its third column stays empty.
                AddRow("Spindle Load", config, "SpindleLoadEnable", "SpindleLoadOutput", "SpindleLoadDeltaThreshold");
            }
            // This row has no Show flag and is always added.
            AddRow("Feed Rate Override", config, "FeedRateOverrideEnable", "StartFeedRateOverride", "EndFeedRateOverride");
            if (ShowPredatorStyleSpindleOverride)
            {
                AddRow("Spindle Override", config, "SpindleOverrideEnable", "StartSpindleOverride", "EndSpindleOverride");
            }
            if (ShowRapidOverride)
            {
                AddRow("Rapid Override", config, "RapidOverrideEnable", "StartRapidOverride", "EndRapidOverride");
            }
            EndRows();
        }
    }
}
