/*
 * Entry point the plugin host uses to create the JSON terminal, its configuration control and the
 * protocol's descriptive information.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace JSONComponent
{
    public class PluginFactory : IPluginFactory
    {
        ITerminal IPluginFactory.GetTerminal()
        {
            // Each call returns a new, unconfigured terminal that still needs its settings loaded
            // before it connects.
            return new JSONTerminal();
        }

        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new JSONConfigControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            return new PluginInformation(ComponentResources.ProtocolName,
                                         ComponentResources.ProtocolDetails,
                                         JSONComponent.JSONVersion.JSONResource.JSON_Logo,
                                         ProtocolStyle.ProtocolStyle_Physical);
        }
    }
}
