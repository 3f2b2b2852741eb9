using System;

namespace MTConnectComponent.Versions.Version1_4
{
    /// <summary>
    /// Provides extension methods for the MTConnect 1.4 support
    /// </summary>
    public static class ExtensionMethods
    {
        /// <summary>
        /// Converts the specified text to a DirectionEnum
        /// </summary>
        /// <param name="text">The text to convert</param>
        /// <returns>The DirectionEnum corresponding to the given text</returns>
        public static DirectionEnum ToDirectionEnum(this string text)
        {
            //normalize text
            var normalized = text.ToLower().Trim();

            //conver text to enum
            switch (normalized)
            {
                // Matching runs on trimmed, lower-cased text, so values such as " CLOCKWISE " and
                // "Counter_Clockwise" are accepted.
                case "stopped":
                    return DirectionEnum.Stopped;
                case "clockwise":
                    return DirectionEnum.Clockwise;
                // The text uses an underscore, not a space or hyphen. "counter clockwise" would
                // fall to the default.
                case "counter_clockwise":
                    return DirectionEnum.CounterClockwise;
                // Unknown or empty text maps to Stopped rather than throwing, so an unexpected
                // value reads the same as an idle spindle. Null text throws on ToLower before this
                // point.
                default:
                    return DirectionEnum.Stopped;
            }
        }
    }
}
