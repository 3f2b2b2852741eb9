// Stand-in for the monitoring host's string helpers (the host is not part of this repository).
using System;
using System.Collections.Generic;
using System.Globalization;

namespace Predator.Strings
{
    public static class StringMethods
    {
        private static readonly KeyValuePair<string, string>[] DateTimeTemplates =
        {
            new KeyValuePair<string, string>(@"\LongYear", "yyyy"),
            new KeyValuePair<string, string>(@"\ShortYear", "yy"),
            new KeyValuePair<string, string>(@"\LongNamedDay", "dddd"),
            new KeyValuePair<string, string>(@"\ShortNamedDay", "ddd"),
            new KeyValuePair<string, string>(@"\LongDay", "dd"),
            new KeyValuePair<string, string>(@"\ShortDay", "%d"),
            new KeyValuePair<string, string>(@"\LongNamedMonth", "MMMM"),
            new KeyValuePair<string, string>(@"\ShortNamedMonth", "MMM"),
            new KeyValuePair<string, string>(@"\LongMonth", "MM"),
            new KeyValuePair<string, string>(@"\ShortMonth", "%M"),
            new KeyValuePair<string, string>(@"\12Hour", "hh"),
            new KeyValuePair<string, string>(@"\24Hour", "HH"),
            new KeyValuePair<string, string>(@"\Minute", "mm"),
            new KeyValuePair<string, string>(@"\Second", "ss"),
        };

        /// <summary>Fills the date/time templates (\LongYear, \LongMonth, \LongDay, \24Hour ...) with the current time.</summary>
        public static string ReplaceAllDateTimeTemplates(string text)
        {
            return ReplaceAllDateTimeTemplates(text, DateTime.Now);
        }

        public static string ReplaceAllDateTimeTemplates(string text, DateTime time)
        {
            if (string.IsNullOrEmpty(text))
            {
                return text;
            }
            foreach (KeyValuePair<string, string> template in DateTimeTemplates)
            {
                text = text.Replace(template.Key, time.ToString(template.Value, CultureInfo.InvariantCulture));
            }
            return text;
        }

        /// <summary>The lines of a text, split on \r\n, \n or \r.</summary>
        public static string[] SplitOnNewline(this string text)
        {
            return (text ?? string.Empty).Split(new[] { "\r\n", "\n", "\r" }, StringSplitOptions.None);
        }
    }
}
