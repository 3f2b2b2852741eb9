/*
 * Maps a direction string to DirectionEnum after lowercasing and trimming, so " Clockwise "
 * becomes Clockwise. counter_clockwise needs its underscore, and any other text, including empty
 * text, falls back to Stopped.
 */
using System;

namespace MTConnectComponent.Versions.Version1_3
{
    public static class ExtensionMethods
    {
        public static DirectionEnum ToDirectionEnum(this string text)
        {
            string txt = text.ToLower().Trim();

            switch (txt)
            {
                case "stopped":
                    return DirectionEnum.Stopped;
                case "clockwise":
                    return DirectionEnum.Clockwise;
                case "counter_clockwise":
                    return DirectionEnum.CounterClockwise;
            }
            return DirectionEnum.Stopped;
        }
    }
}
