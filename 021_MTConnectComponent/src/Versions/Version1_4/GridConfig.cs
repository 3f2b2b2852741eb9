/*
 * Exposes the per-grid settings of a device configuration as typed properties, reading and writing
 * DeviceConfig entries by name. Each indexed property builds its key by filling a TemplateKeys
 * template with a suffix derived from the grid index, so one DeviceConfig can hold several grids
 * side by side: grid 1 uses bare names such as AutoReady, while grid 3 uses AutoReady3. The string
 * getters pass a second argument to GetString, which is mostly the same suffix followed by a fixed
 * code, while the Edit group mostly passes an empty string. Nothing is cached, so each get goes
 * back to the configuration.
 */
using Predator.CNCService.Plugins;

namespace MTConnectComponent.Versions.Version1_4
{
    /// <summary>
    /// Holds no setting values itself; it is a view over a DeviceConfig. Several instances with
    /// different indexes can sit over the same configuration, and each one touches its own suffixed
    /// keys plus the one unsuffixed flag they all share.
    /// </summary>
    public class GridConfig
    {
        /// <summary>
        /// Key names for the stored settings. Every template except ControllerModeMissingEnabledKey
        /// has a {0} placeholder, which string.Format fills with m_IndexReplacement. These strings
        /// are the names the values are stored under, so renaming one means values written under
        /// the old name are no longer found by these properties.
        /// </summary>
        private static class TemplateKeys
        {
            /// <summary>
            /// Has no placeholder, so the same key is used whatever the grid index.
            /// </summary>
            public const string ControllerModeMissingEnabledKey 
                = "ControllerModeMissingEnabled";
            //spindle
            public const string SpindleNameTemplate = "SpindleName{0}";

            //auto
            public const string AutoReadyTemplate = "AutoReady{0}";
            /// <summary>
            /// Auto templates: with index 2 this one yields AutoActive2, and with index 1 just
            /// AutoActive.
            /// </summary>
            public const string AutoActiveTemplate = "AutoActive{0}";
            public const string AutoInterruptedTemplate = "AutoInterrupted{0}";
            public const string AutoFeedHoldTemplate = "AutoFeedHold{0}";
            public const string AutoStoppedTemplate = "AutoStopped{0}";
            public const string AutoPrgStoppedTemplate = "AutoPrgStopped{0}";
            public const string AutoPrgOptionalStopTemplate = "AutoPrgOptionalStop{0}";
            public const string AutoPrgCompletedTemplate = "AutoPrgCompleted{0}";

            //manual
            public const string ManualReadyTemplate = "ManualReady{0}";
            /// <summary>
            /// Manual templates follow the same pattern, for example ManualFeedHold for grid 1 and
            /// ManualFeedHold4 for grid 4.
            /// </summary>
            public const string ManualActiveTemplate = "ManualActive{0}";
            public const string ManualInterruptedTemplate = "ManualInterrupted{0}";
            public const string ManualFeedHoldTemplate = "ManualFeedHold{0}";
            public const string ManualStoppedTemplate = "ManualStopped{0}";
            public const string ManualPrgStoppedTemplate = "ManualPrgStopped{0}";
            public const string ManualPrgOptionalStopTemplate = "ManualPrgOptionalStop{0}";
            public const string ManualPrgCompletedTemplate = "ManualPrgCompleted{0}";

            //mdi
            public const string MDIReadyTemplate = "MDIReady{0}";
            /// <summary>
            /// The MDI prefix is written in capitals, so the keys are MDIActive, MDIActive2 and so
            /// on, spelled exactly as here.
            /// </summary>
            public const string MDIActiveTemplate = "MDIActive{0}";
            public const string MDIInterruptedTemplate = "MDIInterrupted{0}";
            public const string MDIFeedHoldTemplate = "MDIFeedHold{0}";
            public const string MDIStoppedTemplate = "MDIStopped{0}";
            public const string MDIPrgStoppedTemplate = "MDIPrgStopped{0}";
            public const string MDIPrgOptionalStopTemplate = "MDIPrgOptionalStop{0}";
            public const string MDIPrgCompletedTemplate = "MDIPrgCompleted{0}";

            //semiauto
            public const string SemiAutoReadyTemplate = "SemiAutoReady{0}";
            /// <summary>
            /// SemiAuto keys join the prefix and the state directly, for example
            /// SemiAutoPrgCompleted3 for grid 3.
            /// </summary>
            public const string SemiAutoActiveTemplate = "SemiAutoActive{0}";
            public const string SemiAutoInterruptedTemplate = "SemiAutoInterrupted{0}";
            public const string SemiAutoFeedHoldTemplate = "SemiAutoFeedHold{0}";
            public const string SemiAutoStoppedTemplate = "SemiAutoStopped{0}";
            public const string SemiAutoPrgStoppedTemplate = "SemiAutoPrgStopped{0}";
            public const string SemiAutoPrgOptionalStopTemplate = "SemiAutoPrgOptionalStop{0}";
            public const string SemiAutoPrgCompletedTemplate = "SemiAutoPrgCompleted{0}";

            //edit
            public const string EditReadyTemplate = "EditReady{0}";
            /// <summary>
            /// Edit lists the same eight states as the other four groups, with Stopped declared
            /// before FeedHold. Because these are independent constants, that order has no effect
            /// on the keys produced.
            /// </summary>
            public const string EditActiveTemplate = "EditActive{0}";
            public const string EditInterruptedTemplate = "EditInterrupted{0}";
            public const string EditStoppedTemplate = "EditStopped{0}";
            public const string EditFeedHoldTemplate = "EditFeedHold{0}";
            public const string EditPrgStoppedTemplate = "EditPrgStopped{0}";
            public const string EditPrgOptionalStopTemplate = "EditPrgOptionalStop{0}";
            public const string EditPrgCompletedTemplate = "EditPrgCompleted{0}";
        }

        /// <summary>
        /// Every property reads or writes through this object on each access. GridConfig keeps no
        /// copy of any value, so each get asks the configuration again rather than returning a
        /// remembered result.
        /// </summary>
        private readonly DeviceConfig m_InternalConfig;

        private readonly int m_Index;
        /// <summary>
        /// Suffix substituted into every indexed template, computed once in the constructor. It is
        /// empty for grid 1 and the decimal index otherwise. It is also the prefix of most getters'
        /// second argument to GetString.
        /// </summary>
        private readonly string m_IndexReplacement;

        /// <summary>
        /// The index is fixed for the life of the instance; to address another grid, create another
        /// GridConfig. The config argument is stored as given, without a null check.
        /// </summary>
        public GridConfig(ref DeviceConfig config, int index)
        {
            m_InternalConfig = config;
            m_Index = index;
            // Grid 1 gets an empty suffix, so its keys are the bare names, such as SpindleName or
            // AutoReady. Every other value, including 0 or a negative number, is appended as text:
            // index 2 gives SpindleName2 and index 0 gives SpindleName0. As a result no index ever
            // produces a key such as AutoReady1.
            if(m_Index == 1)
            {
                m_IndexReplacement = string.Empty;
            }
            else
            {
                m_IndexReplacement = index.ToString();
            }
        }

        /// <summary>
        /// Name of the spindle for this grid. It is stored under SpindleName plus the suffix, and
        /// the getter passes an empty string as GetString's second argument.
        /// </summary>
        public string SpindleName
        {
            get
            {
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.SpindleNameTemplate,
                        m_IndexReplacement), string.Empty);
            }
            // Writes to the same formatted key the getter reads, so the getter and setter address
            // one entry for any index. This holds for every property below as well.
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.SpindleNameTemplate,
                        m_IndexReplacement), value);

            }
        }

        /// <summary>
        /// A single flag for the whole configuration rather than one per grid. The key has no
        /// placeholder, so setting it through any GridConfig over the same DeviceConfig changes
        /// what every other instance reads.
        /// </summary>
        public bool ControllerModeMissingEnabled
        {
            get
            {
                // false is passed as GetBool's second argument.
                return m_InternalConfig.GetBool(
                    TemplateKeys.ControllerModeMissingEnabledKey, false);
            }
            set
            {
                m_InternalConfig.SetBool(
                    TemplateKeys.ControllerModeMissingEnabledKey,
                    value);
            }
        }

        //Auto
        public string AutoReady
        {
            // The second argument is also built from the suffix. For index 1 the key is AutoReady
            // and the argument is CE; for index 2 they are AutoReady2 and 2CE.
            get
            {
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.AutoReadyTemplate,
                        m_IndexReplacement), string.Format("{0}CE", m_IndexReplacement));
            }
            // Stores the value exactly as supplied. Nothing here checks for null or empty text,
            // and nothing trims it.
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.AutoReadyTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string AutoActive
        {
            get
            {
                // For index 3 this reads AutoActive3 with 3CS as the second argument. The suffix
                // goes after the template name but in front of the fixed code.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.AutoActiveTemplate,
                        m_IndexReplacement), string.Format("{0}CS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.AutoActiveTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string AutoInterrupted
        {
            get
            {
                // The Interrupted getters in the Auto, Manual, MDI and SemiAuto groups all pass
                // the suffix followed by MSIT. EditInterrupted passes an empty string instead.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.AutoInterruptedTemplate,
                        m_IndexReplacement), string.Format("{0}MSIT", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.AutoInterruptedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string AutoFeedHold
        {
            get
            {
                // The FeedHold getters likewise pass MSFH in the four groups other than Edit. For
                // grid 1 this one passes plain MSFH, and for grid 2 it passes 2MSFH.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.AutoFeedHoldTemplate,
                        m_IndexReplacement), string.Format("{0}MSFH", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.AutoFeedHoldTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string AutoStopped
        {
            get
            {
                // AutoStopped, AutoPrgStopped and AutoPrgOptionalStop pass the same MSOS-based
                // second argument, but each uses its own key. Setting one of them therefore leaves
                // the other two unchanged.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.AutoStoppedTemplate,
                        m_IndexReplacement), string.Format("{0}MSOS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.AutoStoppedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string AutoPrgStopped
        {
            get
            {
                // Reads AutoPrgStopped plus the suffix. Its second argument matches AutoStopped:
                // for index 4, both pass 4MSOS.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.AutoPrgStoppedTemplate,
                        m_IndexReplacement), string.Format("{0}MSOS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.AutoPrgStoppedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string AutoPrgOptionalStop
        {
            get
            {
                // Third of the MSOS group. For grid 1 the key is AutoPrgOptionalStop and the
                // argument is MSOS.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.AutoPrgOptionalStopTemplate,
                        m_IndexReplacement), string.Format("{0}MSOS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.AutoPrgOptionalStopTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string AutoPrgCompleted
        {
            get
            {
                // Passes the same CE-based second argument as AutoReady, but from a separate
                // AutoPrgCompleted key.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.AutoPrgCompletedTemplate,
                        m_IndexReplacement), string.Format("{0}CE", m_IndexReplacement));
            }
            set
            {
                // Changes only the AutoPrgCompleted entry for this grid. AutoReady keeps its own
                // stored value even though both getters pass the same second argument.
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.AutoPrgCompletedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }
        
        //Manual
        public string ManualReady
        {
            get
            {
                // The Manual group's second arguments follow the Auto group one for one: CE, CS,
                // MSIT, MSFH, then MSOS three times, then CE. Only the key prefix differs.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.ManualReadyTemplate,
                        m_IndexReplacement), string.Format("{0}CE", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.ManualReadyTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string ManualActive
        {
            get
            {
                // As with AutoActive, the second argument ends in CS, for example 2CS for grid 2.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.ManualActiveTemplate,
                        m_IndexReplacement), string.Format("{0}CS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.ManualActiveTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string ManualInterrupted
        {
            get
            {
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.ManualInterruptedTemplate,
                        m_IndexReplacement), string.Format("{0}MSIT", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.ManualInterruptedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string ManualFeedHold
        {
            get
            {
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.ManualFeedHoldTemplate,
                        m_IndexReplacement), string.Format("{0}MSFH", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.ManualFeedHoldTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string ManualStopped
        {
            get
            {
                // ManualStopped, ManualPrgStopped and ManualPrgOptionalStop share the MSOS-based
                // second argument but keep separate keys.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.ManualStoppedTemplate,
                        m_IndexReplacement), string.Format("{0}MSOS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.ManualStoppedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string ManualPrgStopped
        {
            get
            {
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.ManualPrgStoppedTemplate,
                        m_IndexReplacement), string.Format("{0}MSOS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.ManualPrgStoppedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string ManualPrgOptionalStop
        {
            get
            {
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.ManualPrgOptionalStopTemplate,
                        m_IndexReplacement), string.Format("{0}MSOS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.ManualPrgOptionalStopTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string ManualPrgCompleted
        {
            get
            {
                // Like AutoPrgCompleted, this getter passes the CE-based second argument, so for
                // index 1 it matches ManualReady.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.ManualPrgCompletedTemplate,
                        m_IndexReplacement), string.Format("{0}CE", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.ManualPrgCompletedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        //MDI
        public string MDIReady 
        {
            get
            {
                // In the MDI group, Ready and Active both pass SS after the suffix. This is unlike
                // the other groups, where Ready ends in CE and Active in CS.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.MDIReadyTemplate,
                        m_IndexReplacement), string.Format("{0}SS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.MDIReadyTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string MDIActive
        {
            get
            {
                // Shares the SS-based second argument with MDIReady. For grid 1 both pass SS and
                // for grid 5 both pass 5SS, yet they are read from different keys.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.MDIActiveTemplate,
                        m_IndexReplacement), string.Format("{0}SS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.MDIActiveTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string MDIInterrupted
        {
            get
            {
                // Passes MSIT after the suffix, the same as the other non-Edit groups.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.MDIInterruptedTemplate,
                        m_IndexReplacement), string.Format("{0}MSIT", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.MDIInterruptedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string MDIFeedHold
        {
            get
            {
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.MDIFeedHoldTemplate,
                        m_IndexReplacement), string.Format("{0}MSFH", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.MDIFeedHoldTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string MDIStopped
        {
            get
            {
                // Four MDI getters pass the MSOS-based second argument: this one, MDIPrgStopped,
                // MDIPrgOptionalStop and MDIPrgCompleted.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.MDIStoppedTemplate,
                        m_IndexReplacement), string.Format("{0}MSOS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.MDIStoppedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string MDIPrgStopped
        {
            get
            {
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.MDIPrgStoppedTemplate,
                        m_IndexReplacement), string.Format("{0}MSOS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.MDIPrgStoppedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string MDIPrgOptionalStop
        {
            get
            {
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.MDIPrgOptionalStopTemplate,
                        m_IndexReplacement), string.Format("{0}MSOS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.MDIPrgOptionalStopTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string MDIPrgCompleted
        {
            get
            {
                // Passes MSOS here, whereas AutoPrgCompleted and ManualPrgCompleted pass CE. For
                // grid 2 this reads MDIPrgCompleted2 with 2MSOS as the second argument.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.MDIPrgCompletedTemplate,
                        m_IndexReplacement), string.Format("{0}MSOS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.MDIPrgCompletedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        //semiAuto
        public string SemiAutoReady
        {
            get
            {
                // The SemiAuto group's second arguments follow the Auto group's except for
                // PrgCompleted. Here Ready ends in CE and Active in CS.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.SemiAutoReadyTemplate,
                        m_IndexReplacement), string.Format("{0}CE", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.SemiAutoReadyTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string SemiAutoActive
        {
            get
            {
                // For grid 3 this reads SemiAutoActive3 with 3CS as the second argument.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.SemiAutoActiveTemplate,
                        m_IndexReplacement), string.Format("{0}CS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.SemiAutoActiveTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string SemiAutoInterrupted
        {
            get
            {
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.SemiAutoInterruptedTemplate,
                        m_IndexReplacement), string.Format("{0}MSIT", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.SemiAutoInterruptedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string SemiAutoFeedHold
        {
            get
            {
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.SemiAutoFeedHoldTemplate,
                        m_IndexReplacement), string.Format("{0}MSFH", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.SemiAutoFeedHoldTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string SemiAutoStopped
        {
            get
            {
                // SemiAutoStopped, SemiAutoPrgStopped and SemiAutoPrgOptionalStop pass the
                // MSOS-based second argument, each from its own key.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.SemiAutoStoppedTemplate,
                        m_IndexReplacement), string.Format("{0}MSOS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.SemiAutoStoppedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string SemiAutoPrgStopped
        {
            get
            {
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.SemiAutoPrgStoppedTemplate,
                        m_IndexReplacement), string.Format("{0}MSOS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.SemiAutoPrgStoppedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string SemiAutoPrgOptionalStop
        {
            get
            {
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.SemiAutoPrgOptionalStopTemplate,
                        m_IndexReplacement), string.Format("{0}MSOS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.SemiAutoPrgOptionalStopTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string SemiAutoPrgCompleted
        {
            get
            {
                // Passes the MSOS-based second argument, as MDIPrgCompleted does, rather than the
                // CE-based one used by the Auto and Manual groups.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.SemiAutoPrgCompletedTemplate,
                        m_IndexReplacement), string.Format("{0}MSOS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.SemiAutoPrgCompletedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        //edit
        public string EditReady
        {
            get
            {
                // Most Edit getters pass an empty string as the second argument. That value does
                // not depend on the index, so it is the same for every grid; only the key carries
                // the suffix, for example EditReady2.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.EditReadyTemplate,
                        m_IndexReplacement), string.Empty);
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.EditReadyTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string EditActive
        {
            get
            {
                // Empty second argument, like EditReady.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.EditActiveTemplate,
                        m_IndexReplacement), string.Empty);
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.EditActiveTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string EditInterrupted
        {
            get
            {
                // Unlike the other groups' Interrupted getters, this passes an empty string rather
                // than MSIT.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.EditInterruptedTemplate,
                        m_IndexReplacement), string.Empty);
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.EditInterruptedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string EditFeedHold
        {
            get
            {
                // Passes an empty string where the other groups' FeedHold getters pass MSFH.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.EditFeedHoldTemplate,
                        m_IndexReplacement), string.Empty);
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.EditFeedHoldTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string EditStopped
        {
            get
            {
                // The only Edit getter whose second argument is built from the suffix: MSOS for
                // grid 1 and 2MSOS for grid 2.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.EditStoppedTemplate,
                        m_IndexReplacement), string.Format("{0}MSOS", m_IndexReplacement));
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.EditStoppedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string EditPrgStopped
        {
            get
            {
                // Back to an empty second argument, even though EditStopped just above passes
                // MSOS.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.EditPrgStoppedTemplate,
                        m_IndexReplacement), string.Empty);
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.EditPrgStoppedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string EditPrgOptionalStop
        {
            get
            {
                // Empty second argument. The key for grid 6 would be EditPrgOptionalStop6.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.EditPrgOptionalStopTemplate,
                        m_IndexReplacement), string.Empty);
            }
            set
            {
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.EditPrgOptionalStopTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }

        public string EditPrgCompleted
        {
            get
            {
                // Empty second argument for every index. For grid 1 this reads the bare
                // EditPrgCompleted key.
                return m_InternalConfig.GetString(
                    string.Format(
                        TemplateKeys.EditPrgCompletedTemplate,
                        m_IndexReplacement), string.Empty);
            }
            set
            {
                // Writes the EditPrgCompleted entry for this grid only. As with every setter here,
                // other grids' values and the shared ControllerModeMissingEnabled flag are left
                // untouched.
                m_InternalConfig.SetString(
                    string.Format(
                        TemplateKeys.EditPrgCompletedTemplate, 
                        m_IndexReplacement),
                    value);
            }
        }
    }
}
