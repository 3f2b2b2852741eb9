/*
 * Host-facing factory, implemented explicitly against IPluginFactory, that returns a new terminal
 * and a new configuration control on each call. Its plugin description is built from the resource
 * name, details and icon, with the stream protocol style.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace FanucRobotComponent
{
    public class PluginFactory : IPluginFactory
    {
        ITerminal IPluginFactory.GetTerminal()
        {
            return new FanucRobotTerminal();
        }

        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new GUIComponents.FanucRobotConfigControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            return new PluginInformation( Resources.ProtocolName, Resources.ProtocolDetails, Resources.Fanuc_Robot_Icon.ToBitmap(), ProtocolStyle.stream );
        }
    }
}
