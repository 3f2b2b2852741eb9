/*
 * Exposes ten numbered variable ranges, each made of an enable flag, a start number and an end
 * number, as typed properties over a shared DeviceConfig. Each property reads and writes its own
 * key from the nested Keys class directly, so the object keeps no state besides the config
 * reference. Flags read as false when their key is missing. EntriesToSave lists all thirty keys,
 * grouped as flags, then starts, then ends.
 */
using Predator.CNCService.Plugins;
using System;
using System.Collections.Generic;

namespace FanucBackupComponent.Configuration
{
    /// <summary>
    /// Variable backup configuration, allows for a variable range
    /// to be input and parsed and sent to outputters
    /// </summary>
    public class VariableBackupConfig
    {
        #region Fields/Properties/Initialization Methods

        /// <summary>
        /// Name of the keys of this object
        /// </summary>
        private static class Keys
        {
            /// <summary>
            /// The key strings match their constant names; changing one would orphan any value
            /// already saved under the old string, since the getters only look up the current one.
            /// </summary>
            public const string EnableVariableRange1 = "EnableVariableRange1";
            public const string EnableVariableRange2 = "EnableVariableRange2";
            public const string EnableVariableRange3 = "EnableVariableRange3";
            public const string EnableVariableRange4 = "EnableVariableRange4";
            public const string EnableVariableRange5 = "EnableVariableRange5";
            public const string EnableVariableRange6 = "EnableVariableRange6";
            public const string EnableVariableRange7 = "EnableVariableRange7";
            public const string EnableVariableRange8 = "EnableVariableRange8";
            public const string EnableVariableRange9 = "EnableVariableRange9";
            public const string EnableVariableRange10 = "EnableVariableRange10";
            /// <summary>
            /// Start keys for the ten ranges; the suffix number pairs each with the
            /// EnableVariableRange and VariableEnd key of the same number.
            /// </summary>
            public const string VariableStart1 = "VariableStart1";
            public const string VariableStart2 = "VariableStart2";
            public const string VariableStart3 = "VariableStart3";
            public const string VariableStart4 = "VariableStart4";
            public const string VariableStart5 = "VariableStart5";
            public const string VariableStart6 = "VariableStart6";
            public const string VariableStart7 = "VariableStart7";
            public const string VariableStart8 = "VariableStart8";
            public const string VariableStart9 = "VariableStart9";
            public const string VariableStart10 = "VariableStart10";
            /// <summary>
            /// End keys; nothing in this class requires an end to be at least its start, so a pair
            /// such as start 200 and end 100 is stored exactly as given.
            /// </summary>
            public const string VariableEnd1 = "VariableEnd1";
            public const string VariableEnd2 = "VariableEnd2";
            public const string VariableEnd3 = "VariableEnd3";
            public const string VariableEnd4 = "VariableEnd4";
            public const string VariableEnd5 = "VariableEnd5";
            public const string VariableEnd6 = "VariableEnd6";
            public const string VariableEnd7 = "VariableEnd7";
            public const string VariableEnd8 = "VariableEnd8";
            public const string VariableEnd9 = "VariableEnd9";
            public const string VariableEnd10 = "VariableEnd10";
        }

        // The configuration publically accessed
        DeviceConfig m_InternalConfig;

        /// <summary>
        /// Set the config for the variable backup configuration
        /// </summary>
        /// <param name="config"></param>
        public VariableBackupConfig(ref DeviceConfig config)
        {
            // Stores the config so that every property below reads and writes through it.
            m_InternalConfig = config;
        }

        // Enable Checkboxes
        public bool EnableVariableRange1 { get { return m_InternalConfig.GetBool(Keys.EnableVariableRange1, false); } set { m_InternalConfig.SetBool(Keys.EnableVariableRange1, value); } }
        /// <summary>
        /// Like the first flag, each of these getters passes false as the fallback, so a range that
        /// was never saved reads as disabled.
        /// </summary>
        public bool EnableVariableRange2 { get { return m_InternalConfig.GetBool(Keys.EnableVariableRange2, false); } set { m_InternalConfig.SetBool(Keys.EnableVariableRange2, value); } }
        public bool EnableVariableRange3 { get { return m_InternalConfig.GetBool(Keys.EnableVariableRange3, false); } set { m_InternalConfig.SetBool(Keys.EnableVariableRange3, value); } }
        public bool EnableVariableRange4 { get { return m_InternalConfig.GetBool(Keys.EnableVariableRange4, false); } set { m_InternalConfig.SetBool(Keys.EnableVariableRange4, value); } }
        public bool EnableVariableRange5 { get { return m_InternalConfig.GetBool(Keys.EnableVariableRange5, false); } set { m_InternalConfig.SetBool(Keys.EnableVariableRange5, value); } }
        public bool EnableVariableRange6 { get { return m_InternalConfig.GetBool(Keys.EnableVariableRange6, false); } set { m_InternalConfig.SetBool(Keys.EnableVariableRange6, value); } }
        public bool EnableVariableRange7 { get { return m_InternalConfig.GetBool(Keys.EnableVariableRange7, false); } set { m_InternalConfig.SetBool(Keys.EnableVariableRange7, value); } }
        public bool EnableVariableRange8 { get { return m_InternalConfig.GetBool(Keys.EnableVariableRange8, false); } set { m_InternalConfig.SetBool(Keys.EnableVariableRange8, value); } }
        public bool EnableVariableRange9 { get { return m_InternalConfig.GetBool(Keys.EnableVariableRange9, false); } set { m_InternalConfig.SetBool(Keys.EnableVariableRange9, value); } }
        /// <summary>
        /// The tenth flag closes the set; an eleventh range would need its own key constant here,
        /// in Keys and in EntriesToSave.
        /// </summary>
        public bool EnableVariableRange10 { get { return m_InternalConfig.GetBool(Keys.EnableVariableRange10, false); } set { m_InternalConfig.SetBool(Keys.EnableVariableRange10, value); } }

        // 6 digit numbers, or 999999
        public UInt32 VariableStart1 { get { return m_InternalConfig.GetUInt(Keys.VariableStart1, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableStart1, value); } }
        /// <summary>
        /// Each start getter passes its key, then 0 in the same place as the false fallback of the
        /// flag getters, then 0 and 999999, matching the six digit limit noted above.
        /// </summary>
        public UInt32 VariableStart2 { get { return m_InternalConfig.GetUInt(Keys.VariableStart2, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableStart2, value); } }
        public UInt32 VariableStart3 { get { return m_InternalConfig.GetUInt(Keys.VariableStart3, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableStart3, value); } }
        public UInt32 VariableStart4 { get { return m_InternalConfig.GetUInt(Keys.VariableStart4, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableStart4, value); } }
        public UInt32 VariableStart5 { get { return m_InternalConfig.GetUInt(Keys.VariableStart5, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableStart5, value); } }
        public UInt32 VariableStart6 { get { return m_InternalConfig.GetUInt(Keys.VariableStart6, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableStart6, value); } }
        public UInt32 VariableStart7 { get { return m_InternalConfig.GetUInt(Keys.VariableStart7, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableStart7, value); } }
        public UInt32 VariableStart8 { get { return m_InternalConfig.GetUInt(Keys.VariableStart8, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableStart8, value); } }
        public UInt32 VariableStart9 { get { return m_InternalConfig.GetUInt(Keys.VariableStart9, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableStart9, value); } }
        /// <summary>
        /// The setters pass the value alone to SetUInt, so no bound is applied on the way in; only
        /// the getters carry the 0 and 999999 arguments.
        /// </summary>
        public UInt32 VariableStart10 { get { return m_InternalConfig.GetUInt(Keys.VariableStart10, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableStart10, value); } }

        /// <summary>
        /// End getters take the same arguments as the start getters, so both ends of a range are
        /// read back with the same limits.
        /// </summary>
        public UInt32 VariableEnd1 { get { return m_InternalConfig.GetUInt(Keys.VariableEnd1, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableEnd1, value); } }
        public UInt32 VariableEnd2 { get { return m_InternalConfig.GetUInt(Keys.VariableEnd2, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableEnd2, value); } }
        public UInt32 VariableEnd3 { get { return m_InternalConfig.GetUInt(Keys.VariableEnd3, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableEnd3, value); } }
        public UInt32 VariableEnd4 { get { return m_InternalConfig.GetUInt(Keys.VariableEnd4, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableEnd4, value); } }
        public UInt32 VariableEnd5 { get { return m_InternalConfig.GetUInt(Keys.VariableEnd5, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableEnd5, value); } }
        public UInt32 VariableEnd6 { get { return m_InternalConfig.GetUInt(Keys.VariableEnd6, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableEnd6, value); } }
        public UInt32 VariableEnd7 { get { return m_InternalConfig.GetUInt(Keys.VariableEnd7, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableEnd7, value); } }
        public UInt32 VariableEnd8 { get { return m_InternalConfig.GetUInt(Keys.VariableEnd8, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableEnd8, value); } }
        public UInt32 VariableEnd9 { get { return m_InternalConfig.GetUInt(Keys.VariableEnd9, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableEnd9, value); } }
        public UInt32 VariableEnd10 { get { return m_InternalConfig.GetUInt(Keys.VariableEnd10, 0, 0, 999999); } set { m_InternalConfig.SetUInt(Keys.VariableEnd10, value); } }

        /// <summary>
        /// Lists all thirty key names, ten flags, ten starts and ten ends; a key added to Keys but
        /// not here is left out of this list.
        /// </summary>
        public static readonly List<string> EntriesToSave = new List<string>
        {
            Keys.EnableVariableRange1,Keys.EnableVariableRange2,Keys.EnableVariableRange3,Keys.EnableVariableRange4,Keys.EnableVariableRange5,
            Keys.EnableVariableRange6,Keys.EnableVariableRange7,Keys.EnableVariableRange8,Keys.EnableVariableRange9,Keys.EnableVariableRange10,
            Keys.VariableStart1,Keys.VariableStart2,Keys.VariableStart3,Keys.VariableStart4,Keys.VariableStart5,
            Keys.VariableStart6,Keys.VariableStart7,Keys.VariableStart8,Keys.VariableStart9,Keys.VariableStart10,
            Keys.VariableEnd1,Keys.VariableEnd2,Keys.VariableEnd3,Keys.VariableEnd4,Keys.VariableEnd5,
            Keys.VariableEnd6,Keys.VariableEnd7,Keys.VariableEnd8,Keys.VariableEnd9,Keys.VariableEnd10
        };
        #endregion
    }
}
