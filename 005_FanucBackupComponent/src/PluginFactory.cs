/*
 * Gives the plugin host this component's entry objects: a new terminal, a new configuration
 * control and descriptive information marked as ProtocolStyle.Backup.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using FanucBackupComponent.GUIComponents;

namespace FanucBackupComponent
{
    public class PluginFactory : IPluginFactory
    {
        #region IPluginFactory Members

        /// <summary>
        /// These are explicit interface members, reachable only through an IPluginFactory
        /// reference, and each call builds a new instance.
        /// </summary>
        ITerminal IPluginFactory.GetTerminal()
        {
            var terminal = new FanucBackupTerminal();
            return terminal;
        }

        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new FocasBackupConfigSetupControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            return new PluginInformation(Resources.ProtocolName, Resources.ProtocolDetails, Resources.Fanuc_Backup_64x64_and_32x32, ProtocolStyle.Backup);
        }

        #endregion
    }
}
