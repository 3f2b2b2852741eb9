/*
 * Supplies the host plugin framework with a new terminal, a new configuration control and the
 * protocol's name, details and icon. These members are implemented explicitly, so callers can
 * reach them only through the IPluginFactory interface.
 */
using System.Data.OleDb;

// PREDATOR Dependancy Files
using Predator.GUI;
using Predator.CNCService.Plugins.Templates;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Status_Controls;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.CNCService.Plugins.Standard_Configurations.Templates;
using Predator.CNCService.Plugins.Standard_Configurations;

namespace AccessComponent
{
    public class PluginFactory : IPluginFactory
    {
        #region IPluginFactory Members

        ITerminal IPluginFactory.GetTerminal()
        {
            // Each call builds a separate terminal, and none is cached or shared between calls.
            return new AccessTerminal();
        }

        Predator.CNCService.Plugins.Standard_GUI.IConfigControl IPluginFactory.GetConfigControl()
        {
            return new AccessConfigControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            return new PluginInformation(Resources.ProtocolName, Resources.ProtocolDetails, Resources.Access_64x64_Icon, ProtocolStyle.SERIAL);
        }

        #endregion
    }
}
