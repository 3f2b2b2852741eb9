using LorvelioComponent_21;
using LorvelioComponent_21.GUIComponents;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace OkumaComponent_9
{
    /// <summary>
    /// This is the plug in factory class for the okuma 9 machine state, it is used to set the version details and to call the connection and so on.
    /// </summary>
    public class PluginFactory : IPluginFactory
    {
        /// <summary>
        /// Get Terminal
        /// </summary>
        /// <returns>IPluginFactory.GetTerminal</returns>
        ITerminal IPluginFactory.GetTerminal()
        {
            // Each call builds a new terminal, so no terminal state is shared between callers.
            return new LorvelioTerminal();
        }

        /// <summary>
        /// Get config control for configuring the communication
        /// </summary>
        /// <returns>IPluginFactory.GetConfigControl</returns>
        IConfigControl IPluginFactory.GetConfigControl()
        {
            // A fresh setup control is returned on every call; nothing here caches or reuses an
            // earlier one.
            return new LorvelioConfigSetupControl();
        }

        /// <summary>
        /// Get protocol information
        /// </summary>
        /// <returns>IPluginFactory.GetProtocolInformation</returns>
        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            // Name and details come from Resources, but the icon comes from OkumaResources. The
            // style is left at the default value of ProtocolStyle.
            return new PluginInformation(Resources.ProtocolName, Resources.ProtocolDetails, OkumaResources.Okuma_THINC_64x64_and_32x32, default(ProtocolStyle));
        }
    }
}
