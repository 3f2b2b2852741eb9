using System;
using System.Windows.Forms;

namespace SecureHIDComponent.GUIComponents
{
    /// <summary>
    /// Event Arguments that allow the individual lines of the config to use the master configuration screen's
    /// test command.
    /// </summary>
    public class RegexTestEventArgs
        : System.EventArgs
    {
        /// <summary>
        /// Which regular expression is being tested?
        /// </summary>
        public string Regex { get; set; }
        /// <summary>
        /// Which line in the master configuration uses the regular expression?
        /// </summary>
        public uint ConfigIndex { get; set; }
    }
}
