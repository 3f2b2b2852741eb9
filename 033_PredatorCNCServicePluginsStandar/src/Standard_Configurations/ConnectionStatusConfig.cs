using System.Collections.Generic;

namespace Predator.CNCService.Plugins.Standard_Configurations
{
    /// <summary>
    /// The messages sent when the connection to a device changes: for "no response", "error response" and
    /// "unavailable", whether it is sent and its start and end texts. Every property reads and writes its key in
    /// the device configuration.
    /// </summary>
    public class ConnectionStatusConfig : KeyedConfig
    {
        public static readonly List<string> EntriesToSave = new List<string>
        {
            "EnableNoResponse", "StartNoResponse", "EndNoResponse",
            "EnableErrorResponse", "StartErrorResponse", "EndErrorResponse",
            "EnableUnavailable", "StartUnavailable", "EndUnavailable",
        };

        public ConnectionStatusConfig(ref DeviceConfig config)
            : base(config)
        {
        }

        public bool EnableNoResponse { get { return GetBool("EnableNoResponse"); } set { SetBool("EnableNoResponse", value); } }
        public string StartNoResponse { get { return GetString("StartNoResponse"); } set { SetString("StartNoResponse", value); } }
        public string EndNoResponse { get { return GetString("EndNoResponse"); } set { SetString("EndNoResponse", value); } }

        public bool EnableErrorResponse { get { return GetBool("EnableErrorResponse"); } set { SetBool("EnableErrorResponse", value); } }
        public string StartErrorResponse { get { return GetString("StartErrorResponse"); } set { SetString("StartErrorResponse", value); } }
        public string EndErrorResponse { get { return GetString("EndErrorResponse"); } set { SetString("EndErrorResponse", value); } }

        public bool EnableUnavailable { get { return GetBool("EnableUnavailable"); } set { SetBool("EnableUnavailable", value); } }
        public string StartUnavailable { get { return GetString("StartUnavailable"); } set { SetString("StartUnavailable", value); } }
        public string EndUnavailable { get { return GetString("EndUnavailable"); } set { SetString("EndUnavailable", value); } }
    }
}
