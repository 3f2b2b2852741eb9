/*
 * Gives the plugin host a new terminal and a new configuration control on each call, plus protocol
 * information built from resource strings, an icon and the HTTP style.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.Strings;
using SecureHIDComponent.GUIComponents;

namespace SecureHIDComponent
{
    public class PluginFactory : IPluginFactory
    {
        /// <summary>
        /// These are explicit interface implementations, so they can be called only through an
        /// IPluginFactory reference.
        /// </summary>
        ITerminal IPluginFactory.GetTerminal()
        {          
            return new SecureHIDTerminal();
        }

        IConfigControl IPluginFactory.GetConfigControl()
        {            
            return new SecureHIDConfigControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            return new PluginInformation
                (Resources.ProtocolName, Resources.ProtocolDetails,
                Resources.SecureHID_64, ProtocolStyle.HTTP);
        }
    }
}
