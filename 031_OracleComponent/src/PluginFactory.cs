/*
 * Hands the plugin host a new Oracle terminal, a new config control and the protocol's display
 * information. The members are explicit interface implementations, so they can only be reached
 * through an IPluginFactory reference.
 */
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace OracleComponent
{
    public class PluginFactory : IPluginFactory
    {
        ITerminal IPluginFactory.GetTerminal()
        {
            return new OracleTerminal();
        }

        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new OracleConfigControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            return new PluginInformation(Resources.ProtocolName, Resources.ProtocolDetails, Resources.Oracle_DB_64x64, ProtocolStyle.Database);
        }
    }
}
