/*
 * Gives the host this plugin's parts: a new QualadorTerminal for polling, a new
 * QualadorConfigControl for settings, and information naming the Qualador protocol with its icon
 * resource and responsive style.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using System;
using System.Windows.Forms;

namespace PelveZo
{
    public class PluginFactory : IPluginFactory
    {
        ITerminal IPluginFactory.GetTerminal()
        {
            return new QualadorTerminal();
        }

        IConfigControl IPluginFactory.GetConfigControl()
        {
            return new QualadorConfigControl();
        }

        PluginInformation IPluginFactory.GetProtocolInformation()
        {
            return new PluginInformation("Qualador", "Qualador Version 1", Resources.Qualador, ProtocolStyle.Responsive);
        }
    }
}
