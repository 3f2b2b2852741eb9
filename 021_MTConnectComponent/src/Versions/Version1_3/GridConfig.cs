/*
 * Exposes one indexed block of a DeviceConfig's key/value settings as typed properties, holding no
 * values itself. Each property builds its key by putting a suffix, fixed in the constructor, into
 * a template's {0}. It then reads through GetString or GetBool with a fallback, or writes at once
 * through SetString or SetBool. Index 1 gets an empty suffix and any other index gets its decimal
 * text, so index 1 uses keys like "AutoReady" and index 2 uses "AutoReady2". The string fallbacks
 * carry the same suffix. ControllerModeMissingEnabled is the one property that ignores the index.
 */
using Predator.CNCService.Plugins;
using System;

namespace MTConnectComponent.Versions.Version1_3
{
    /// <summary>
    /// The string properties form a grid of six modes (Auto, Manual, MDI, SemiAuto, Edit,
    /// SingleBlock) by eight states (Ready, Active, Interrupted, Stopped, FeedHold, PrgStopped,
    /// PrgCompleted, PrgOptionalStop), 48 entries in all, plus SpindleName and one flag.
    /// </summary>
    public class GridConfig
    {
        /// <summary>
        /// This is the only backing store: each getter reads it and each setter writes it straight
        /// away, with nothing cached in this class.
        /// </summary>
        private readonly DeviceConfig m_InternalConfig;
        private readonly int m_Index;
        /// <summary>
        /// Text put in place of {0} in every key and in every suffixed fallback. It is empty for
        /// index 1 and index.ToString() otherwise, so index 3 gives "3" and the key "AutoStopped3".
        /// </summary>
        private readonly string m_IndexReplacement;

        /// <summary>
        /// config is only read here and never assigned, so passing it by ref leaves the caller's
        /// variable as it was.
        /// </summary>
        public GridConfig(ref DeviceConfig config, int index)
        {
            m_InternalConfig = config;
            m_Index = index;
            // Index 1 is the unsuffixed block, so its keys equal the bare template names; the
            // early return skips the ToString below.
            if (m_Index == 1)
            {
                m_IndexReplacement = string.Empty;
                return;
            }
            // Any other value, 0 or negative included, becomes its decimal text. Index 11 gives
            // "11", so a key like "EditReady11" never collides with index 1's "EditReady".
            m_IndexReplacement = index.ToString();
        }

        /// <summary>
        /// Falls back to an empty string when unset; index 4 reads and writes the key
        /// "SpindleName4".
        /// </summary>
        public string SpindleName
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SpindleNameTemplate, m_IndexReplacement), string.Empty); }
            set { m_InternalConfig.SetString(string.Format(TemplateKeys.SpindleNameTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// The key has no {0}, so every block on the same config reads and writes one entry;
        /// setting it through block 2 also changes what block 1 returns. Defaults to false.
        /// </summary>
        public bool ControllerModeMissingEnabled
        {
            get { return m_InternalConfig.GetBool(TemplateKeys.ControllerModeMissingEnabledKey, false); }
            set { m_InternalConfig.SetBool(TemplateKeys.ControllerModeMissingEnabledKey, value); }
        }
        /// <summary>
        /// Worked fallback: "{0}CE" becomes "CE" for index 1 and "2CE" for index 2, and the key for
        /// index 2 is "AutoReady2".
        /// </summary>
        public string AutoReady
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.AutoReadyTemplate, m_IndexReplacement), String.Format("{0}CE",m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.AutoReadyTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Same fallback as AutoReady, so the two return equal text until one of them is set.
        /// </summary>
        public string ManualReady
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.ManualReadyTemplate, m_IndexReplacement), String.Format("{0}CE", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.ManualReadyTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// MDI differs here from the other non-Edit modes: its Ready fallback is "SS" plus the
        /// suffix, e.g. "5SS" for index 5.
        /// </summary>
        public string MDIReady
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.MDIReadyTemplate, m_IndexReplacement), String.Format("{0}SS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.MDIReadyTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// For index 1 the key is plain "SemiAutoReady" and the fallback plain "CE", because the
        /// suffix is empty.
        /// </summary>
        public string SemiAutoReady
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SemiAutoReadyTemplate, m_IndexReplacement), String.Format("{0}CE", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SemiAutoReadyTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Every Edit entry falls back to an empty string with no suffix, whatever the index.
        /// </summary>
        public string EditReady
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.EditReadyTemplate, m_IndexReplacement), string.Empty); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.EditReadyTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "CE" plus the suffix, matching Auto, Manual and SemiAuto Ready.
        /// </summary>
        public string SingleBlockReady
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SingleBlockReadyTemplate, m_IndexReplacement), String.Format("{0}CE", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SingleBlockReadyTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Active entries fall back to "CS" plus the suffix, which differs from Ready's "CE" in its
        /// last letter; index 3 gives "3CS".
        /// </summary>
        public string AutoActive
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.AutoActiveTemplate, m_IndexReplacement), String.Format("{0}CS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.AutoActiveTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// A write changes only the key "ManualActive" plus the suffix; AutoActive keeps its own
        /// stored or fallback value.
        /// </summary>
        public string ManualActive
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.ManualActiveTemplate, m_IndexReplacement), String.Format("{0}CS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.ManualActiveTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// MDI again uses "SS", so MDIReady and MDIActive return the same text until either is set.
        /// </summary>
        public string MDIActive
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.MDIActiveTemplate, m_IndexReplacement), String.Format("{0}SS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.MDIActiveTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "CS" plus the suffix; index 9 reads the key "SemiAutoActive9".
        /// </summary>
        public string SemiAutoActive
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SemiAutoActiveTemplate, m_IndexReplacement), String.Format("{0}CS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SemiAutoActiveTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// The fallback is empty, so the getter returns the same result for an unset key and a key
        /// set to empty text.
        /// </summary>
        public string EditActive
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.EditActiveTemplate, m_IndexReplacement), string.Empty); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.EditActiveTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "CS" plus the suffix, like the other modes apart from MDI and Edit.
        /// </summary>
        public string SingleBlockActive
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SingleBlockActiveTemplate, m_IndexReplacement), String.Format("{0}CS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SingleBlockActiveTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Interrupted falls back to "MSIT" plus the suffix in all five non-Edit modes, MDI
        /// included; index 2 gives "2MSIT".
        /// </summary>
        public string AutoInterrupted
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.AutoInterruptedTemplate, m_IndexReplacement), String.Format("{0}MSIT", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.AutoInterruptedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Index 10 uses the key "ManualInterrupted10" and the fallback "10MSIT".
        /// </summary>
        public string ManualInterrupted
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.ManualInterruptedTemplate, m_IndexReplacement), String.Format("{0}MSIT", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.ManualInterruptedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Unlike MDI's Ready and Active, this entry shares the common "MSIT" fallback.
        /// </summary>
        public string MDIInterrupted
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.MDIInterruptedTemplate, m_IndexReplacement), String.Format("{0}MSIT", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.MDIInterruptedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "MSIT" plus the suffix, the same as the other non-Edit Interrupted entries.
        /// </summary>
        public string SemiAutoInterrupted
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SemiAutoInterruptedTemplate, m_IndexReplacement), String.Format("{0}MSIT", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SemiAutoInterruptedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Empty fallback, but the key still takes the suffix: index 2 uses "EditInterrupted2".
        /// </summary>
        public string EditInterrupted
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.EditInterruptedTemplate, m_IndexReplacement), string.Empty); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.EditInterruptedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "MSIT" plus the suffix; for index 1 it is plain "MSIT".
        /// </summary>
        public string SingleBlockInterrupted
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SingleBlockInterruptedTemplate, m_IndexReplacement), String.Format("{0}MSIT", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SingleBlockInterruptedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Stopped falls back to "MSOS" plus the suffix. PrgStopped and PrgOptionalStop use the
        /// same text, so all three return alike until one is set.
        /// </summary>
        public string AutoStopped
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.AutoStoppedTemplate, m_IndexReplacement), String.Format("{0}MSOS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.AutoStoppedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "MSOS" plus the suffix; the key for index 6 is "ManualStopped6".
        /// </summary>
        public string ManualStopped
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.ManualStoppedTemplate, m_IndexReplacement), String.Format("{0}MSOS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.ManualStoppedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// MDI shares the common "MSOS" fallback for Stopped.
        /// </summary>
        public string MDIStopped
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.MDIStoppedTemplate, m_IndexReplacement), String.Format("{0}MSOS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.MDIStoppedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "MSOS" plus the suffix, as for the other non-Edit Stopped entries.
        /// </summary>
        public string SemiAutoStopped
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SemiAutoStoppedTemplate, m_IndexReplacement), String.Format("{0}MSOS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SemiAutoStoppedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Empty fallback, as for every Edit entry.
        /// </summary>
        public string EditStopped
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.EditStoppedTemplate, m_IndexReplacement), string.Empty); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.EditStoppedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "MSOS" plus the suffix; index 12 gives "12MSOS".
        /// </summary>
        public string SingleBlockStopped
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SingleBlockStoppedTemplate, m_IndexReplacement), String.Format("{0}MSOS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SingleBlockStoppedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// FeedHold falls back to "MSFH" plus the suffix in the five non-Edit modes; index 7 gives
        /// "7MSFH".
        /// </summary>
        public string AutoFeedHold
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.AutoFeedHoldTemplate, m_IndexReplacement), String.Format("{0}MSFH", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.AutoFeedHoldTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// The key for index 1 is plain "ManualFeedHold", with the fallback "MSFH".
        /// </summary>
        public string ManualFeedHold
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.ManualFeedHoldTemplate, m_IndexReplacement), String.Format("{0}MSFH", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.ManualFeedHoldTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// MDI uses the common "MSFH" fallback here.
        /// </summary>
        public string MDIFeedHold
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.MDIFeedHoldTemplate, m_IndexReplacement), String.Format("{0}MSFH", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.MDIFeedHoldTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "MSFH" plus the suffix.
        /// </summary>
        public string SemiAutoFeedHold
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SemiAutoFeedHoldTemplate, m_IndexReplacement), String.Format("{0}MSFH", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SemiAutoFeedHoldTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Empty fallback; a write still goes to the suffixed key "EditFeedHold" plus the suffix.
        /// </summary>
        public string EditFeedHold
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.EditFeedHoldTemplate, m_IndexReplacement), string.Empty); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.EditFeedHoldTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "MSFH" plus the suffix, the last of the FeedHold entries.
        /// </summary>
        public string SingleBlockFeedHold
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SingleBlockFeedHoldTemplate, m_IndexReplacement), String.Format("{0}MSFH", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SingleBlockFeedHoldTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Its key differs from AutoStopped's even though the fallbacks match, so each can be set
        /// on its own.
        /// </summary>
        public string AutoPrgStopped
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.AutoPrgStoppedTemplate, m_IndexReplacement), String.Format("{0}MSOS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.AutoPrgStoppedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "MSOS" plus the suffix; index 3 reads "ManualPrgStopped3".
        /// </summary>
        public string ManualPrgStopped
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.ManualPrgStoppedTemplate, m_IndexReplacement), String.Format("{0}MSOS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.ManualPrgStoppedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// MDI shares the "MSOS" fallback for PrgStopped.
        /// </summary>
        public string MDIPrgStopped
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.MDIPrgStoppedTemplate, m_IndexReplacement), String.Format("{0}MSOS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.MDIPrgStoppedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "MSOS" plus the suffix.
        /// </summary>
        public string SemiAutoPrgStopped
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SemiAutoPrgStoppedTemplate, m_IndexReplacement), String.Format("{0}MSOS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SemiAutoPrgStoppedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Empty fallback, as for every Edit entry.
        /// </summary>
        public string EditPrgStopped
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.EditPrgStoppedTemplate, m_IndexReplacement), string.Empty); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.EditPrgStoppedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "MSOS" plus the suffix; the key for index 2 is "SingleBlockPrgStopped2".
        /// </summary>
        public string SingleBlockPrgStopped
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SingleBlockPrgStoppedTemplate, m_IndexReplacement), String.Format("{0}MSOS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SingleBlockPrgStoppedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// PrgCompleted copies Ready's fallbacks: "CE" plus the suffix, with MDI using "SS".
        /// </summary>
        public string AutoPrgCompleted
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.AutoPrgCompletedTemplate, m_IndexReplacement), String.Format("{0}CE", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.AutoPrgCompletedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "CE" plus the suffix, the same text as ManualReady's until either is set.
        /// </summary>
        public string ManualPrgCompleted
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.ManualPrgCompletedTemplate, m_IndexReplacement), String.Format("{0}CE", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.ManualPrgCompletedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "SS" plus the suffix, so MDIReady, MDIActive and MDIPrgCompleted all return
        /// "SS" for index 1 when unset.
        /// </summary>
        public string MDIPrgCompleted
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.MDIPrgCompletedTemplate, m_IndexReplacement), String.Format("{0}SS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.MDIPrgCompletedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "CE" plus the suffix.
        /// </summary>
        public string SemiAutoPrgCompleted
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SemiAutoPrgCompletedTemplate, m_IndexReplacement), String.Format("{0}CE", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SemiAutoPrgCompletedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Empty fallback with no suffix.
        /// </summary>
        public string EditPrgCompleted
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.EditPrgCompletedTemplate, m_IndexReplacement), string.Empty); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.EditPrgCompletedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "CE" plus the suffix; index 4 gives "4CE".
        /// </summary>
        public string SingleBlockPrgCompleted
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SingleBlockPrgCompletedTemplate, m_IndexReplacement), String.Format("{0}CE", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SingleBlockPrgCompletedTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// PrgOptionalStop falls back to "MSOS" plus the suffix in all five non-Edit modes.
        /// </summary>
        public string AutoPrgOptionalStop
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.AutoPrgOptionalStopTemplate, m_IndexReplacement), String.Format("{0}MSOS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.AutoPrgOptionalStopTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Index 5 uses the key "ManualPrgOptionalStop5" and the fallback "5MSOS".
        /// </summary>
        public string ManualPrgOptionalStop
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.ManualPrgOptionalStopTemplate, m_IndexReplacement), String.Format("{0}MSOS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.ManualPrgOptionalStopTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// MDI shares the "MSOS" fallback here too.
        /// </summary>
        public string MDIPrgOptionalStop
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.MDIPrgOptionalStopTemplate, m_IndexReplacement), String.Format("{0}MSOS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.MDIPrgOptionalStopTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "MSOS" plus the suffix.
        /// </summary>
        public string SemiAutoPrgOptionalStop
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SemiAutoPrgOptionalStopTemplate, m_IndexReplacement), String.Format("{0}MSOS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SemiAutoPrgOptionalStopTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Empty fallback, as for every Edit entry.
        /// </summary>
        public string EditPrgOptionalStop
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.EditPrgOptionalStopTemplate, m_IndexReplacement), string.Empty); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.EditPrgOptionalStopTemplate, m_IndexReplacement), value); }
        }
        /// <summary>
        /// Fallback "MSOS" plus the suffix; index 1 reads the bare key
        /// "SingleBlockPrgOptionalStop".
        /// </summary>
        public string SingleBlockPrgOptionalStop
        {
            get { return m_InternalConfig.GetString(String.Format(TemplateKeys.SingleBlockPrgOptionalStopTemplate, m_IndexReplacement), String.Format("{0}MSOS", m_IndexReplacement)); }
            set { m_InternalConfig.SetString(String.Format(TemplateKeys.SingleBlockPrgOptionalStopTemplate, m_IndexReplacement), value); }
        }

        /// <summary>
        /// Key names for the properties. Each template ends in one {0}, which String.Format fills
        /// with the block suffix. Renaming a string here points its property at a different stored
        /// entry, and values saved under the old name are no longer read.
        /// </summary>
        private static class TemplateKeys
        {
            /// <summary>
            /// A plain key, not a template, so no suffix is ever added and all blocks share it.
            /// </summary>
            public static readonly string ControllerModeMissingEnabledKey = "ControllerModeMissingEnabled";
            /// <summary>
            /// Index 1 resolves this to "SpindleName" and index 2 to "SpindleName2".
            /// </summary>
            public static readonly string SpindleNameTemplate = "SpindleName{0}";
            /// <summary>
            /// The Auto templates start here; index 1 gives "AutoReady", index 2 "AutoReady2".
            /// </summary>
            public static readonly string AutoReadyTemplate = "AutoReady{0}";
            public static readonly string AutoActiveTemplate = "AutoActive{0}";
            public static readonly string AutoInterruptedTemplate = "AutoInterrupted{0}";
            public static readonly string AutoStoppedTemplate = "AutoStopped{0}";
            public static readonly string AutoFeedHoldTemplate = "AutoFeedHold{0}";
            public static readonly string AutoPrgStoppedTemplate = "AutoPrgStopped{0}";
            public static readonly string AutoPrgCompletedTemplate = "AutoPrgCompleted{0}";
            public static readonly string AutoPrgOptionalStopTemplate = "AutoPrgOptionalStop{0}";
            /// <summary>
            /// Manual templates; each key differs from its Auto twin only in the prefix.
            /// </summary>
            public static readonly string ManualReadyTemplate = "ManualReady{0}";
            public static readonly string ManualActiveTemplate = "ManualActive{0}";
            public static readonly string ManualInterruptedTemplate = "ManualInterrupted{0}";
            public static readonly string ManualStoppedTemplate = "ManualStopped{0}";
            public static readonly string ManualFeedHoldTemplate = "ManualFeedHold{0}";
            public static readonly string ManualPrgStoppedTemplate = "ManualPrgStopped{0}";
            public static readonly string ManualPrgCompletedTemplate = "ManualPrgCompleted{0}";
            public static readonly string ManualPrgOptionalStopTemplate = "ManualPrgOptionalStop{0}";
            /// <summary>
            /// MDI templates; the suffix follows the state name, e.g. "MDIActive2".
            /// </summary>
            public static readonly string MDIReadyTemplate = "MDIReady{0}";
            public static readonly string MDIActiveTemplate = "MDIActive{0}";
            public static readonly string MDIInterruptedTemplate = "MDIInterrupted{0}";
            public static readonly string MDIStoppedTemplate = "MDIStopped{0}";
            public static readonly string MDIFeedHoldTemplate = "MDIFeedHold{0}";
            public static readonly string MDIPrgStoppedTemplate = "MDIPrgStopped{0}";
            public static readonly string MDIPrgCompletedTemplate = "MDIPrgCompleted{0}";
            public static readonly string MDIPrgOptionalStopTemplate = "MDIPrgOptionalStop{0}";
            /// <summary>
            /// SemiAuto templates; "SemiAutoReady" never collides with "AutoReady" because the
            /// whole string is the key.
            /// </summary>
            public static readonly string SemiAutoReadyTemplate = "SemiAutoReady{0}";
            public static readonly string SemiAutoActiveTemplate = "SemiAutoActive{0}";
            public static readonly string SemiAutoInterruptedTemplate = "SemiAutoInterrupted{0}";
            public static readonly string SemiAutoStoppedTemplate = "SemiAutoStopped{0}";
            public static readonly string SemiAutoFeedHoldTemplate = "SemiAutoFeedHold{0}";
            public static readonly string SemiAutoPrgStoppedTemplate = "SemiAutoPrgStopped{0}";
            public static readonly string SemiAutoPrgCompletedTemplate = "SemiAutoPrgCompleted{0}";
            public static readonly string SemiAutoPrgOptionalStopTemplate = "SemiAutoPrgOptionalStop{0}";
            /// <summary>
            /// Edit keys still take the suffix even though their fallbacks do not.
            /// </summary>
            public static readonly string EditReadyTemplate = "EditReady{0}";
            public static readonly string EditActiveTemplate = "EditActive{0}";
            public static readonly string EditInterruptedTemplate = "EditInterrupted{0}";
            public static readonly string EditStoppedTemplate = "EditStopped{0}";
            public static readonly string EditFeedHoldTemplate = "EditFeedHold{0}";
            public static readonly string EditPrgStoppedTemplate = "EditPrgStopped{0}";
            public static readonly string EditPrgCompletedTemplate = "EditPrgCompleted{0}";
            public static readonly string EditPrgOptionalStopTemplate = "EditPrgOptionalStop{0}";
            /// <summary>
            /// SingleBlock templates, the last mode group.
            /// </summary>
            public static readonly string SingleBlockReadyTemplate = "SingleBlockReady{0}";
            public static readonly string SingleBlockActiveTemplate = "SingleBlockActive{0}";
            public static readonly string SingleBlockInterruptedTemplate = "SingleBlockInterrupted{0}";
            public static readonly string SingleBlockStoppedTemplate = "SingleBlockStopped{0}";
            public static readonly string SingleBlockFeedHoldTemplate = "SingleBlockFeedHold{0}";
            public static readonly string SingleBlockPrgStoppedTemplate = "SingleBlockPrgStopped{0}";
            public static readonly string SingleBlockPrgCompletedTemplate = "SingleBlockPrgCompleted{0}";
            /// <summary>
            /// The last of the 48 mode/state templates. Only one argument is passed to
            /// String.Format, so a template using {1} would make it throw a FormatException.
            /// </summary>
            public static readonly string SingleBlockPrgOptionalStopTemplate = "SingleBlockPrgOptionalStop{0}";
        }
    }
}
