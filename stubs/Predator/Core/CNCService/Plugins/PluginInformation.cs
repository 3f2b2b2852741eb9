// Stand-in for the monitoring host's plug-in contract (the host is not part of this repository).
using System.Drawing;

namespace Predator.CNCService.Plugins
{
    /// <summary>
    /// Name, details, icon and style that a plug-in shows the host.
    /// </summary>
    public class PluginInformation
    {
        public PluginInformation(string name, string details, Image icon)
            : this(name, details, icon, default(ProtocolStyle))
        {
        }

        public PluginInformation(string name, string details, Image icon, ProtocolStyle style)
        {
            Name = name;
            Details = details;
            Icon = icon;
            Style = style;
        }

        public string Name { get; private set; }
        public string Details { get; private set; }
        public Image Icon { get; private set; }
        public ProtocolStyle Style { get; private set; }
    }
}
