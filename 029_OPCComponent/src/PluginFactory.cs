/*
 * Hands the plugin host a new OPCTerminal or a new OPCConfigControl on every call. It also
 * describes the protocol with a resource name, details and icon, and an Ethernet protocol style.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using OPCComponent;

namespace OPCComponent
{
    public class PluginFactory : IPluginFactory
    {
        #region IPluginFactory Members

        ITerminal IPluginFactory.GetTerminal()
        {
            return new OPCTerminal();
        }

        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new OPCConfigControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            PluginInformation pluginInformation = new PluginInformation(Resources.ProtocolName,
                Resources.ProtocolDetails,
                Resources.OPC_DA_64x64,
                ProtocolStyle.ETHERNET);

            return pluginInformation;
        }
        #endregion
    }
}
