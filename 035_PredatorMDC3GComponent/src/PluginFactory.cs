using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using PredatorMDC3GComponent.GUIComponents;

namespace PredatorMDC3GComponent
{
    /// <summary>
    /// Factory the host uses to obtain the MDC3G terminal, its settings control and its protocol description.
    /// </summary>
    public class PluginFactory : IPluginFactory
    {
        ITerminal IPluginFactory.GetTerminal()
        {
            return new MDC3GTerminal();
        }

        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new MDC3GConfigControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            return new PluginInformation(Resources.ProtocolName, Resources.ProtocolDetails, Resources.MDC3G_64x64, ProtocolStyle.NormalPlugin);
        }
    }
}
