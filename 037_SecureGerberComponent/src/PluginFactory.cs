using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace SecureGerberComponent
{
    /// <summary>
    /// Entry point the host uses to get this protocol's terminal, settings panel and description; each getter returns
    /// a fresh instance.
    /// </summary>
    public class PluginFactory : IPluginFactory
    {
        ITerminal IPluginFactory.GetTerminal()
        {
            return new SecureGerberTerminal();
        }

        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new SecureGerberConfigControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            return new PluginInformation(Resources.ProtocolName, Resources.ProtocolDetails, Resources.Secure_Gerber_64x64, ProtocolStyle.Server);
        }
    }
}
