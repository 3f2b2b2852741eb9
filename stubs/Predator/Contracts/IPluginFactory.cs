// Stand-in for the monitoring host's plug-in contract (the host is not part of this repository).
namespace Predator.CNCService.Plugins
{
    using Predator.CNCService.Plugins.Standard_GUI;

    /// <summary>
    /// What the host asks a plug-in assembly for: its terminal, its settings panel and its description.
    /// </summary>
    public interface IPluginFactory
    {
        ITerminal GetTerminal();
        IConfigControl GetConfigControl();
        PluginInformation GetProtocolInformation();
    }
}
