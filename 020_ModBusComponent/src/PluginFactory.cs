/*
 * Gives the plugin host a new ModBusTerminal and a new config control on each call, plus protocol
 * information built from resources and marked as serial style.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace ModBusComponent
{
	public class PluginFactory : IPluginFactory
	{
		/// <summary>
		/// These are explicit implementations, so they can be reached only through IPluginFactory.
		/// </summary>
		ITerminal IPluginFactory.GetTerminal()
		{
			return new ModBusTerminal();
		}

		IConfigControl IPluginFactory.GetConfigControl()
		{
			return new ModBusComponent.GUIComponents.ModBusConfigControl();
		}

		PluginInformation IPluginFactory.GetProtocolInformation()
		{
			PluginInformation info = new PluginInformation(ModBusResources.ProtocolName, ModBusResources.ProtocolDetails, ModBusResources.Modbus_64x64, ProtocolStyle.Serial);
			return info;
		}
	}
}
