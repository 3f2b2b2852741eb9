/*
 * Supplies the host with this SQL Server plugin's parts: a new terminal and a new configuration
 * control on each request, plus protocol information built from resources.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace SQLServerComponent
{
    public class PluginFactory : IPluginFactory
    {
        #region IPluginFactory Members

        ITerminal IPluginFactory.GetTerminal()
        {
            return new SQLServerTerminal();
        }

        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new SQLServerConfigControl();
        }

        /// <summary>
        /// Marks the protocol as network-style, pairing it with the resource name, details and
        /// icon.
        /// </summary>
        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            return new PluginInformation(
                Resources.ProtocolName,
                Resources.ProtocolDetails,
                Resources.SQL_64x64_and_32x32,
                ProtocolStyle.Network);
        }
        #endregion
    }
}
