using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace SecureCincinnatiCM100Component
{
    /// <summary>
    /// Entry point the host uses to get this protocol's terminal, settings panel and description; each getter returns
    /// a fresh instance.
    /// </summary>
    public class PluginFactory : IPluginFactory
    {
        ITerminal IPluginFactory.GetTerminal()
        {
            return new SecureCincinnatiCM100Terminal();
        }

        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new SecureCincinnatiCM100ConfigControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            return new PluginInformation(Resources.ProtocolName, Resources.ProtocolDetails, Resources.Secure_CincinnatiCM100_64x64, ProtocolStyle.Server);
        }
    }
}
