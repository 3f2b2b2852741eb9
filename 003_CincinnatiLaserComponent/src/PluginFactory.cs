/*
 * Gives the plugin host, through IPluginFactory, a new terminal, a new configuration control, and
 * the protocol's name, details and 64x64 icon from resources. The members are explicit interface
 * implementations, so they can only be called through the interface.
 */
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;


namespace CincinnatiLaserComponent
{
    public class PluginFactory : IPluginFactory
    {
        ITerminal IPluginFactory.GetTerminal()
        {
            return new CincinnatiLaserTerminal();
        }

        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new CincinnatiLaserConfigSetupControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            return new PluginInformation(CincinnatiLaserResources.ProtocolName,
                                         CincinnatiLaserResources.ProtocolDetails,
                                         CincinnatiLaserResources.Cincinnati_Laser_64x64);
        }
    }
}
