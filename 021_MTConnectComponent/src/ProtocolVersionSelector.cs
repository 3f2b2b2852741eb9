using System.Linq;
using Predator.CNCService.Plugins;

namespace MTConnectComponent
{
    /// <summary>
    /// Select the unit that processes the responses from the machine.
    /// </summary>
    public static class ProtocolVersionSelector
    {
        /// <summary>
        /// Select the connection unit based on the version number.
        /// </summary>
        /// <param name="version">
        /// The version of the MTConnect protocol to use.
        /// </param>
        /// <returns>
        /// The protocol to use for the version selected.
        /// </returns>
        public static IProtocolVersion SelectProtocolByVersion(string version)
        {
            // The version string is matched exactly, so null, an empty string or a variant such as
            // "1.3.0" goes to the default branch and gets the 1.4 handler.
            switch (version)
            {
                // "1.4" shares this branch with default, so any unrecognised version is handled as
                // 1.4 rather than raising an error.
                case "1.4":
                default:
                    return new Versions.Version1_4.Protocol();
                case "1.1":
                    return new Versions.Version1_1.Protocol();
                case "1.2":
                    return new Versions.Version1_2.Protocol();
                case "1.3":
                    return new Versions.Version1_3.Protocol();
            }
        }
    }
}
