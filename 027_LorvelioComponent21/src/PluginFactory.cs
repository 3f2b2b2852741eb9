using LorvelioComponent_21.GUIComponents;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace LorvelioComponent_21
{
    public class PluginFactory : IPluginFactory
    {
        /// <summary>
        /// Each call returns a new terminal instance; nothing is cached.
        /// </summary>
        ITerminal IPluginFactory.GetTerminal()
        {
            return new LorvelioTerminal();
        }

        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new LorvelioConfigSetupControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            // The protocol style picks the terminal the service uses; it does not change the
            // choices listed under "Type".
            return new PluginInformation(Resources
                .ProtocolName, 
                Resources.ProtocolDetails, 
                Resources.Lorvelio_THINC_64x64_and_32x32, 
                ProtocolStyle.MillingComm);//Predator's way of letting the service know what terminal to 
                                           //use with this plugin...does not control what shows up in the
                                           //enum in the "Type"!
        }
    }
}
