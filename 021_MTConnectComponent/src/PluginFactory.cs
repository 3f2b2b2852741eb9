/*
 * Plugin entry point for the MTConnect component: the host asks it, through IPluginFactory, for a
 * terminal, a configuration control and a description of the protocol.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard;
using Predator.CNCService.Plugins.Standard_GUI;

using MTConnectComponent.GUIComponents;

namespace MTConnectComponent
{
    public class PluginFactory : IPluginFactory
    {
        /// <summary>
        /// Explicit interface implementation, so this can only be called through an IPluginFactory
        /// reference. Each call returns a new terminal instance.
        /// </summary>
        ITerminal IPluginFactory.GetTerminal()
        {

            return new MTConnectTerminal();
        }

        /// <summary>
        /// Each call creates a new setup control.
        /// </summary>
        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new MTConnectConfigSetupControl();
        }

        /// <summary>
        /// Describes the protocol as a client-style plugin.
        /// </summary>
        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            return new PluginInformation(
                Resources.ProtocolName,
                Resources.ProtocolDescription,
                Resources.MTConnect_64x64_and_32x32,
                ProtocolStyle.Client);
        }

    }
}
