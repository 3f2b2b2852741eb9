// Stand-in for the monitoring host's plug-in contract (the host is not part of this repository).
namespace Predator.CNCService.Plugins
{
    /// <summary>
    /// How the host treats a plug-in's terminal. The parts were written against several versions of the
    /// host, so every name any part uses is here; spellings of one style share its value.
    /// </summary>
    public enum ProtocolStyle
    {
        NormalPlugin = 0,
        Serial = 1,
        SERIAL = Serial,
        Network = 2,
        ETHERNET = 3,
        Database = 4,
        HTTP = 5,
        Client = 6,
        Server = 7,
        Master = 8,
        Responsive = 9,
        stream = 10,
        Collector = 11,
        Backup = 12,
        MillingComm = 13,
        Eshed = 14,
        ProtocolStyle_Physical = 15,
    }
}
