/*
 * Two row controls show up to ten entries of a TagConfig or ThresholdTagConfig, starting at an
 * offset. Each Bind stops at ten rows or at the end of the entries. Both label rows by position
 * from their own RowLabels through the shared RowLabel helper, which falls back to a numbered "Tag
 * n".
 */
using System.Collections.Specialized;
using System.ComponentModel;
using Predator.CNCService.Plugins.Standard_Configurations;

namespace Predator.CNCService.Plugins.Standard_GUI
{
    /// <summary>Ten tag entries of a TagConfig from an offset; row i is labelled RowLabels[i] (else "Tag n").</summary>
    public class TagControl : ConfigRowsControl
    {
        public TagControl()
        {
            RowLabels = new StringCollection();
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public StringCollection RowLabels { get; set; }

        public void Bind(ref TagConfig config, uint offset)
        {
            BeginRows("", "Tag", "Value", "Empty Value", "Start", "End");
            // Offset 10 with 15 entries gives five rows, for entries 10 to 14.
            for (int i = 0; i < 10 && offset + i < config.Entries.Count; i++)
            {
                AddRow(RowLabel(RowLabels, i, offset), config[offset + (uint)i], "Enabled", "Tag", "Value", "EmptyValue", "Start", "End");
            }
            EndRows();
        }

        internal static string RowLabel(StringCollection labels, int row, uint offset)
        {
            // Labels go by row position; without one the number is 1-based from the offset. Offset
            // 10, row 2 and one label gives "Tag 13". uint plus int is computed as long, so it
            // cannot wrap.
            return row < labels.Count ? labels[row] : "Tag " + (offset + row + 1);
        }
    }

    /// <summary>Ten threshold entries of a ThresholdTagConfig from an offset.</summary>
    public class TagThresholdControl : ConfigRowsControl
    {
        public TagThresholdControl()
        {
            RowLabels = new StringCollection();
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public StringCollection RowLabels { get; set; }

        public void Bind(ref ThresholdTagConfig config, uint offset)
        {
            // Threshold rows bind Tag, Output and ThresholdDelta, with Enabled as the enable
            // property.
            BeginRows("", "Tag", "Output", "Delta %");
            for (int i = 0; i < 10 && offset + i < config.Entries.Count; i++)
            {
                AddRow(TagControl.RowLabel(RowLabels, i, offset), config[offset + (uint)i], "Enabled", "Tag", "Output", "ThresholdDelta");
            }
            EndRows();
        }
    }
}
