// Stand-in for the monitoring host's plug-in library (the host is not part of this repository).
using System.Globalization;
using System.Text.RegularExpressions;

namespace Predator.CNCService.Plugins
{
    /// <summary>Fills the placeholders of a message template.</summary>
    public static class StringHandling
    {
        /// <summary>Turns character codes written as \NNN (e.g. \13\10 for a line end) into the characters.</summary>
        public static string EscapeSequence(this string text)
        {
            if (string.IsNullOrEmpty(text))
            {
                return text;
            }
            return Regex.Replace(text, @"\\(\d{1,3})(?!\d)", m =>
            {
                int code = int.Parse(m.Groups[1].Value, CultureInfo.InvariantCulture);
                return code < 256 ? ((char)code).ToString() : m.Value;
            });
        }

        public static string Value(string text, string value)
        {
            return (text ?? string.Empty).Replace(@"\Value", value);
        }

        public static string Type(string text, string type)
        {
            return (text ?? string.Empty).Replace(@"\Type", type);
        }

        public static string Message(string text, string message)
        {
            return (text ?? string.Empty).Replace(@"\Message", message);
        }

        /// <summary>Replaces each \ScaledValue(factor) by the value times the factor.</summary>
        public static string ScaledValue(string text, string value)
        {
            return ScaledReplacement(text, value, "ScaledValue");
        }

        /// <summary>
        /// Replaces each \name(factor), e.g. \ScaledHigh(0.1), by the value times the factor. A value
        /// that is not a number leaves the text as it is.
        /// </summary>
        public static string ScaledReplacement(string text, string value, string name)
        {
            double number;
            if (string.IsNullOrEmpty(text) || !double.TryParse(value, NumberStyles.Float, CultureInfo.CurrentCulture, out number))
            {
                return text;
            }
            string pattern = @"\\" + Regex.Escape(name) + @"\(((\+|\-)?\d*\.?\d+)\)";
            return Regex.Replace(text, pattern, m =>
                (number * double.Parse(m.Groups[1].Value, CultureInfo.InvariantCulture)).ToString(CultureInfo.CurrentCulture));
        }
    }
}
