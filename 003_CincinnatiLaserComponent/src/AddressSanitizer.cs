/*
 * Builds a daily file path by making sure the location ends in a backslash, then appending today's
 * local date as yyyyMMdd and ".xml".
 */
using System;

namespace CincinnatiLaserComponent
{
    public static class AddressSanitizer
    {
        public static string Sanitize(string location)
        {            
            if (!location.EndsWith("\\"))
            {
                location += "\\";
            }

            var now = DateTime.Now;
            
            return location + now.ToString("yyyyMMdd") + ".xml";
        }
    }
}
