/*
 * Supplies the plugin host with the Firebird terminal, its configuration control, and the protocol
 * name, details and icon, each built as a new object on every call.
 */
namespace FirebirdSQLComponent {
    using Predator.CNCService.Plugins;
    using Predator.CNCService.Plugins.Standard_GUI;

    public class PluginFactory : IPluginFactory {
        #region IPluginFactory Members

        /// <summary>
        /// These are explicit interface implementations, so they can only be called through an
        /// IPluginFactory reference.
        /// </summary>
        ITerminal IPluginFactory.GetTerminal() {
            return new FirebirdSQLTerminal();
        }

        IConfigControl IPluginFactory.GetConfigControl() {
            return new FirebirdSQLConfigControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation() {
            return new PluginInformation(
                Resources.ProtocolName,
                Resources.ProtocolDetails,
                Resources.Firebird_64x64,
                ProtocolStyle.NormalPlugin
            );
        }

        #endregion
    }
}
