// Stand-in for the monitoring host's GUI library (the host is not part of this repository).
using System.Windows.Forms;

namespace Predator.GUI
{
    /// <summary>Runs an action on a control's UI thread.</summary>
    public static class ControlMethods
    {
        public enum InvokeOptions
        {
            Sync,
            Async,
        }

        public static void InvokeOnRequired(Control control, MethodInvoker action, InvokeOptions options = InvokeOptions.Sync)
        {
            if (!control.InvokeRequired)
            {
                action();
            }
            else if (options == InvokeOptions.Async)
            {
                control.BeginInvoke(action);
            }
            else
            {
                control.Invoke(action);
            }
        }
    }
}
