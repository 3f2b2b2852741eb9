/*
 * Supplies the host plugin framework with this protocol's terminal, configuration control and
 * descriptive information. Every call creates a new object. The methods are explicit interface
 * implementations, so they are reachable only through IPluginFactory.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using SelleTor.GUIComponents;

namespace SelleTor
{
    public class PluginFactory : IPluginFactory
    {
        #region __INTERFACE IMPLEMENTATIONS__

        ITerminal IPluginFactory.GetTerminal()
        {
            return new TeldazoTerminal();
        }

        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new TeldazoConfigSetupControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            // Name, details and icon come from resources; the protocol is registered with the
            // Master style.
            return new PluginInformation(Resources.ProtocolName, Resources.ProtocolDetails, Resources.Teldazo_64x64, ProtocolStyle.Master);
        }

        #endregion
    }
}
