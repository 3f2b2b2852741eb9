/*
 * Shows up to ten digital I/O entries of a DigitalIOConfig, starting at an offset, as rows of
 * address, optional address type, bit index and high and low texts. Bind builds the column list
 * from DisplayAddressType, shortens two of the headers, and adds one row per entry through the
 * inherited row methods. CreateEditor then gives drop-down choices for the address type column
 * from AddressTypes and for the bit column sized by BitFieldSize. Bind reads RowLabels and
 * DisplayAddressType, so they must be set before it is called.
 */
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Predator.CNCService.Plugins.Standard_Configurations;

namespace Predator.CNCService.Plugins.Standard_GUI
{
    /// <summary>Ten digital I/O entries of a DigitalIOConfig from an offset: address, address type (one of AddressTypes), bit, high and low texts.</summary>
    public class DigitalIOControl : ConfigRowsControl
    {
        /// <summary>How many bits an address holds.</summary>
        public enum AddressSize
        {
            /// <summary>
            /// Gives eight bit choices, Bit 0 to Bit 7.
            /// </summary>
            Byte,
            /// <summary>
            /// Gives sixteen bit choices, Bit 0 to Bit 15.
            /// </summary>
            Word,
        }

        public DigitalIOControl()
        {
            RowLabels = new StringCollection();
            AddressTypes = new StringCollection();
        }

        /// <summary>
        /// Content lets the Windows Forms designer write the collection's items into the existing
        /// instance instead of assigning a new one.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public StringCollection RowLabels { get; set; }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public StringCollection AddressTypes { get; set; }

        public AddressSize BitFieldSize { get; set; }
        public bool DisplayAddressType { get; set; }

        public void Bind(ref DigitalIOConfig config, uint offset)
        {
            // These are entry property names, and the header order in the next line follows them.
            string[] columns = DisplayAddressType
                ? new[] { "Address", "AddressType", "BitIndex", "High", "Low" }
                : new[] { "Address", "BitIndex", "High", "Low" };
            // The empty first header sits over the label column, and two names are shortened for
            // display: "AddressType" becomes "Type" and "BitIndex" becomes "Bit". With
            // DisplayAddressType off, the headers are "", "Address", "Bit", "High", "Low".
            BeginRows(new[] { "" }.Concat(columns.Select(c => c == "AddressType" ? "Type" : c == "BitIndex" ? "Bit" : c)).ToArray());
            // Stops at ten rows or at the last entry; offset 20 with 25 entries gives rows i = 0
            // to 4. uint plus int is computed as long, so the sum cannot wrap.
            for (int i = 0; i < 10 && offset + i < config.Entries.Count; i++)
            {
                // RowLabels is indexed by row position, not by entry, so label i names row i
                // whatever the offset. Without a label the number is 1-based: offset 10, row 0
                // gives "I/O 11".
                AddRow(i < RowLabels.Count ? RowLabels[i] : "I/O " + (offset + i + 1), config[offset + (uint)i], "Enabled", columns);
            }
            EndRows();
        }

        protected override Control CreateEditor(object source, string property)
        {
            if (property == "AddressType")
            {
                return ChoiceBox(AddressTypes.Cast<string>());
            }
            if (property == "BitIndex")
            {
                // Byte gives "Bit 0" to "Bit 7"; any other size gives "Bit 0" to "Bit 15".
                return ChoiceBox(Enumerable.Range(0, BitFieldSize == AddressSize.Byte ? 8 : 16).Select(b => "Bit " + b));
            }
            // No drop-down is supplied here for other columns.
            return null;
        }
    }
}
