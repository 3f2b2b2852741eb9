/*
 * Supplies the host plugin system with this protocol's terminal, configuration control and
 * descriptive information, each created new on every call through explicit interface
 * implementations.
 */
using SecureOPCComponent.Properties;

namespace SecureOPCComponent
{
    public class PluginFactory : Predator.CNCService.Plugins.IPluginFactory
	{
        Predator.CNCService.Plugins.ITerminal Predator.CNCService.Plugins.IPluginFactory.GetTerminal() { return new SecureOPCTerminal(); }
        Predator.CNCService.Plugins.Standard_GUI.IConfigControl Predator.CNCService.Plugins.IPluginFactory.GetConfigControl() { return new SecureOPCConfigControl(); }
        /// <summary>
        /// Name, details and the 64x64 icon come from embedded resources, and the protocol is
        /// registered with the Server style.
        /// </summary>
        Predator.CNCService.Plugins.PluginInformation Predator.CNCService.Plugins.IPluginFactory.GetProtocolInformation() { return new Predator.CNCService.Plugins.PluginInformation(Resources.ProtocolName, Resources.ProtocolDetails, Resources.Secure_OPC_64x64, Predator.CNCService.Plugins.ProtocolStyle.Server); }
	}
}
