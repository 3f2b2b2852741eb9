// Stand-in for the monitoring host's GUI library (the host is not part of this repository).
using System.Windows.Forms;

namespace Predator.GUI
{
    /// <summary>A panel with several pages of which the code shows one (SelectedTab); its tabs are sized away.</summary>
    public class DynamicPanel : TabControl
    {
    }
}
