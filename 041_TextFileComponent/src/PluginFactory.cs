namespace TextFileComponent
{
    using Predator.CNCService.Plugins;
    using Predator.CNCService.Plugins.Standard_GUI;
    using TextFileComponent.GUIComponents;

    /// <summary>
    /// A factory to return a reference to our Plugin implementation 
    /// At the time this interface gets created it is important that no field 
    /// requests are made, this is because at this point in the execution of the Plugin
    /// the version information that gets passed to the DLL gets passed later and therefore
    /// we cannot distinguish between versions (unless we store them somewhere else)
    /// </summary>
    public class PluginFactory : IPluginFactory
    {

        /// <summary>
        /// Each call builds a new terminal, so no state is shared between the terminals it returns.
        /// </summary>
        ITerminal IPluginFactory.GetTerminal()
        {
            return new TextFileTerminal();
        }

        /// <summary>
        /// Each call returns a new, unconfigured settings control.
        /// </summary>
        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new TextFileConfigControl();
        }

        /// <summary>
        /// Returns the protocol specific information containing the protocol name, 
        /// the protocol details, the icon (of type Bitmap) and the protocol style
        /// </summary>
        /// <returns></returns>
        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            // Marked as a Collector style protocol. The name, details and icon are read from the
            // assembly resources on every call.
            return new PluginInformation(Resources.ProtocolName,
                                         Resources.ProtocolDetails,
                                         Resources.TextFileIcon,
                                         ProtocolStyle.Collector);
        }
    }
}
