// Stand-in for the monitoring host's string helpers (the host is not part of this repository).
using System.Globalization;
using System.Text.RegularExpressions;
using Predator.CNCService.Plugins;

namespace Predator.Strings
{
    public static class RegexTemplateMessage
    {
        /// <summary>
        /// Matches a line against a regex and fills the template: \Value is the whole match, \Value1 to
        /// \Value9 the groups, \ScaledValue(f) / \ScaledValueN(f) the match or group times f; \13\10
        /// become characters. No match (or no regex) gives an empty text.
        /// </summary>
        public static string ProcessOutput(string input, string regex, string template)
        {
            if (string.IsNullOrEmpty(input) || string.IsNullOrWhiteSpace(regex))
            {
                return string.Empty;
            }
            Match match = Regex.Match(input, regex);
            if (!match.Success)
            {
                return string.Empty;
            }
            string output = Regex.Replace(template ?? string.Empty, @"\\ScaledValue(\d?)\(((\+|\-)?\d*\.?\d+)\)", m =>
            {
                double number;
                string value = Group(match, m.Groups[1].Value);
                return double.TryParse(value, NumberStyles.Float, CultureInfo.CurrentCulture, out number)
                    ? (number * double.Parse(m.Groups[2].Value, CultureInfo.InvariantCulture)).ToString(CultureInfo.CurrentCulture)
                    : value;
            });
            output = Regex.Replace(output, @"\\Value(\d?)", m => Group(match, m.Groups[1].Value));
            return output.EscapeSequence();
        }

        private static string Group(Match match, string number)
        {
            return number.Length == 0 ? match.Value : match.Groups[int.Parse(number, CultureInfo.InvariantCulture)].Value;
        }
    }
}
