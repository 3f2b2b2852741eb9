// Stand-in for the monitoring host's GUI library (the host is not part of this repository).
using System.Windows.Forms;

namespace Predator.GUI
{
    /// <summary>Shows or hides a tab page: adds it when missing, removes it when present.</summary>
    public static class TabControlMethods
    {
        public static void AddTab(this TabControl tabControl, TabPage page)
        {
            if (!tabControl.TabPages.Contains(page))
            {
                tabControl.TabPages.Add(page);
            }
        }

        public static void RemoveTab(this TabControl tabControl, TabPage page)
        {
            if (tabControl.TabPages.Contains(page))
            {
                tabControl.TabPages.Remove(page);
            }
        }
    }
}
