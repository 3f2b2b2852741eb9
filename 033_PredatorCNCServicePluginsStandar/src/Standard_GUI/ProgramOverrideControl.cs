/*
 * Lists every program override entry of a ProgramOverrideConfig as a row of name, reported status,
 * start and end texts, with a StatusItems drop-down in the Status column. Bind keeps the config,
 * so GetListOfSetOverrides can later turn the status texts of enabled entries into MachineState
 * values. The result is a list of the type that MachineStatusControl.SetOverrideStateHighlights
 * takes.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.State_Machines;

namespace Predator.CNCService.Plugins.Standard_GUI
{
    /// <summary>The program overrides of a ProgramOverrideConfig: program name, the status it reports (one of StatusItems), start and end texts.</summary>
    public class ProgramOverrideControl : ConfigRowsControl
    {
        /// <summary>
        /// Null until Bind runs; until then GetListOfSetOverrides returns an empty list.
        /// </summary>
        private ProgramOverrideConfig m_Config;

        public ProgramOverrideControl()
        {
            StatusItems = new StringCollection();
            ShowNumber = true;
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public StringCollection StatusItems { get; private set; }

        /// <summary>Whether rows are labelled with their number.</summary>
        public bool ShowNumber { get; set; }

        public void Bind(ref ProgramOverrideConfig config)
        {
            m_Config = config;
            BeginRows("", "Program", "Status", "Start", "End");
            foreach (var entry in config.Entries)
            {
                // Row numbers are 1-based: Index 0 is labelled "Override 1", and the label is
                // blank when ShowNumber is false.
                AddRow(ShowNumber ? "Override " + (entry.Index + 1) : string.Empty, entry, "Enabled", "Name", "Status", "Start", "End");
            }
            EndRows();
        }

        /// <summary>The states that the enabled overrides report.</summary>
        public List<MachineState> GetListOfSetOverrides()
        {
            var states = new List<MachineState>();
            // Only enabled entries count; disabled ones report nothing.
            foreach (var entry in m_Config == null ? Enumerable.Empty<Standard_Configurations.EntryConfigs.ProgramOverrideEntryConfig>() : m_Config.Entries.Where(e => e.Enabled))
            {
                MachineState state;
                // Spaces are removed and case is ignored, so "feed hold" matches a member named
                // FeedHold. Text that matches no member is skipped, and two entries with the same
                // status add that state twice.
                if (Enum.TryParse(entry.Status.Replace(" ", string.Empty), true, out state))
                {
                    states.Add(state);
                }
            }
            return states;
        }

        protected override Control CreateEditor(object source, string property)
        {
            return property == "Status" ? ChoiceBox(StatusItems.Cast<string>()) : null;
        }
    }
}
