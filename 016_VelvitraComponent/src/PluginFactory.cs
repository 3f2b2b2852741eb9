/*
 * Gives the plugin host its entry points. Each call builds a new Velvitra terminal or
 * configuration control, and the protocol information pairs resource strings and an icon with the
 * serial style.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace VelvitraComponent {
  public class PluginFactory : IPluginFactory {
    ITerminal IPluginFactory.GetTerminal () {
      return new VelvitraTerminal ();
    }

    IConfigControl IPluginFactory.GetConfigControl () {
      return new VelvitraConfigControl ();
    }

    PluginInformation IPluginFactory.GetProtocolInformation () {
      return new PluginInformation (Resources.ProtocolName, Resources.ProtocolDetails, Resources.Velvitra_64x64_and_32x32, ProtocolStyle.Serial);
    }
  }
}
