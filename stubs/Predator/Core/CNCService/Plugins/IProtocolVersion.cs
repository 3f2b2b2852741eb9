// Stand-in for the monitoring host's plug-in contract (the host is not part of this repository).
namespace Predator.CNCService.Plugins
{
    /// <summary>One version of a device protocol, driven by a terminal.</summary>
    public interface IProtocolVersion
    {
        void SetParentTerminal(ITerminal parent);
        bool SetConfiguration(DeviceConfig config, bool enterprise);
        bool Connect();
        string Poll();
        bool isResponding();
    }
}
