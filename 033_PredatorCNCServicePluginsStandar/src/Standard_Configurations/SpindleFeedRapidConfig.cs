/*
 * Exposes a device configuration's feed rate, spindle speed and spindle load message settings, and
 * its feed, spindle and rapid override message settings, as typed properties over a shared
 * KeyedConfig store. Each getter and setter goes through the base class on every access, so this
 * class caches nothing, and EntriesToSave supplies the section's key list.
 */
using System.Collections.Generic;

namespace Predator.CNCService.Plugins.Standard_Configurations
{
    /// <summary>
    /// Messages for feed rate, spindle speed and spindle load (Enable, Output sent when the value moves by
    /// DeltaThreshold percent, Maximum) and for the feed, spindle and rapid overrides (Enable, Start, End).
    /// </summary>
    public class SpindleFeedRapidConfig : KeyedConfig
    {
        /// <summary>
        /// Built by KeysOf from this type rather than listed by hand as PollSpeedConfig does. Being
        /// static readonly, it is computed once, when the type is first used.
        /// </summary>
        public static readonly List<string> EntriesToSave = KeysOf(typeof(SpindleFeedRapidConfig));

        public SpindleFeedRapidConfig(ref DeviceConfig config)
            : base(config)
        {
        }

        public bool FeedRateEnable { get { return Flag(); } set { Flag(value); } }
        public string FeedRateOutput { get { return Text(); } set { Text(value); } }
        /// <summary>
        /// The getter passes the key, 10 and 100 to the base GetUInt, and the setter writes under
        /// the same key string, so the two literals must stay spelled alike.
        /// </summary>
        public uint FeedRateDeltaThreshold { get { return GetUInt("FeedRateDeltaThreshold", 10, 100); } set { SetUInt("FeedRateDeltaThreshold", value); } }
        /// <summary>
        /// Like PollSpeed, the maximums go straight to the internal config, with 10000 as the
        /// default and 0 to int.MaxValue as the range, and are written back with SetInt under the
        /// same key.
        /// </summary>
        public int FeedRateMaximum { get { return m_InternalConfig.GetInt("FeedRateMaximum", 10000, 0, int.MaxValue); } set { m_InternalConfig.SetInt("FeedRateMaximum", value); } }
        public bool SpindleEnable { get { return Flag(); } set { Flag(value); } }
        public string SpindleOutput { get { return Text(); } set { Text(value); } }
        public uint SpindleDeltaThreshold { get { return GetUInt("SpindleDeltaThreshold", 10, 100); } set { SetUInt("SpindleDeltaThreshold", value); } }
        public int SpindleMaximum { get { return m_InternalConfig.GetInt("SpindleMaximum", 10000, 0, int.MaxValue); } set { m_InternalConfig.SetInt("SpindleMaximum", value); } }
        public bool SpindleLoadEnable { get { return Flag(); } set { Flag(value); } }
        public string SpindleLoadOutput { get { return Text(); } set { Text(value); } }
        public uint SpindleLoadDeltaThreshold { get { return GetUInt("SpindleLoadDeltaThreshold", 10, 100); } set { SetUInt("SpindleLoadDeltaThreshold", value); } }
        public bool FeedRateOverrideEnable { get { return Flag(); } set { Flag(value); } }
        public string StartFeedRateOverride { get { return Text(); } set { Text(value); } }
        public string EndFeedRateOverride { get { return Text(); } set { Text(value); } }
        public bool SpindleOverrideEnable { get { return Flag(); } set { Flag(value); } }
        public string StartSpindleOverride { get { return Text(); } set { Text(value); } }
        public string EndSpindleOverride { get { return Text(); } set { Text(value); } }
        public bool RapidOverrideEnable { get { return Flag(); } set { Flag(value); } }
        public string StartRapidOverride { get { return Text(); } set { Text(value); } }
        public string EndRapidOverride { get { return Text(); } set { Text(value); } }
    }
}
