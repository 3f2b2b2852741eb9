// Stand-in for the monitoring host's GUI library (the host is not part of this repository).
using System.Globalization;
using System.Windows.Forms;

namespace Predator.GUI
{
    /// <summary>
    /// A whole-number up-down box that shows at least DigitsDisplayed digits (leading zeros).
    /// </summary>
    public class PredatorNumericUpDown : NumericUpDown
    {
        private uint m_DigitsDisplayed = 1;

        public uint DigitsDisplayed
        {
            get { return m_DigitsDisplayed; }
            set
            {
                m_DigitsDisplayed = value;
                UpdateEditText();
            }
        }

        protected override void UpdateEditText()
        {
            if (DecimalPlaces > 0 || Hexadecimal || ThousandsSeparator)
            {
                base.UpdateEditText();
                return;
            }
            Text = decimal.Truncate(Value).ToString(new string('0', (int)System.Math.Max(1, m_DigitsDisplayed)), CultureInfo.InvariantCulture);
        }
    }
}
