/*
 * Hands the host plugin framework this component's parts: a new terminal or configuration control
 * on each call, and a protocol description built from resource strings and an icon.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using SecureSiemensComponent.Properties;

namespace SecureSiemensComponent
{
    public class PluginFactory : IPluginFactory
    {
        /// <summary>
        /// These are explicit interface implementations, so they can be reached only through an
        /// IPluginFactory reference.
        /// </summary>
        ITerminal IPluginFactory.GetTerminal()
        {
            return new SecureSiemensTerminal();
        }

        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new SecureSiemensConfigControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            return new PluginInformation(
                    SecureSiemensResources.ProtocolName,
                    SecureSiemensResources.ProtocolDetails,
                    SecureSiemensResources.Secure_Siemens_MDC_64x64,
                    ProtocolStyle.Eshed);
        }
    }
}
