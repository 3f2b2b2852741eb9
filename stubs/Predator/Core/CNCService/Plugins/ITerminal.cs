// Stand-in for the monitoring host's plug-in contract (the host is not part of this repository).
using System;

namespace Predator.CNCService.Plugins
{
    /// <summary>
    /// A device connection as the host drives it: load settings, connect, let it poll, disconnect.
    /// Messages and log lines come back through the three events.
    /// </summary>
    public interface ITerminal
    {
        /// <summary>Set by the host: whether this install has the enterprise features.</summary>
        bool Enterprise { get; set; }
        bool LoadSettings(DeviceConfig config);
        bool Connect();
        bool Disconnect();
        bool isResponding();
        event EventHandler<DeviceLogEventArgs> MessageReceived;
        event EventHandler<DeviceLogEventArgs> LogError;
        event EventHandler<DeviceLogEventArgs> LogTrace;
    }

    /// <summary>
    /// One message or log line raised by a terminal or a device.
    /// </summary>
    public class DeviceLogEventArgs : EventArgs
    {
        public DeviceLogEventArgs(string message)
        {
            Message = message;
        }

        public string Message { get; private set; }
    }
}
