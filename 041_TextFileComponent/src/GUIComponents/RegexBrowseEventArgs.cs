/*
 * Event payload holding three settable, unvalidated strings: a regex, an output and a sample.
 */
using System;

namespace TextFileComponent.GUIComponents
{
    public class RegexBrowseEventArgs : EventArgs
    {

        public string Regex { get; set; }
        public string Output { get; set; }
        public string Sample { get; set; }
    }
}
