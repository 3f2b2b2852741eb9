using Predator.CNCService.Plugins.Standard_Configurations;

namespace Predator.CNCService.Plugins.Standard_GUI
{
    /// <summary>The poll speed (seconds) of a PollSpeedConfig and, when ShowTimeout, its timeout (seconds).</summary>
    public class PollTimersControl : ConfigRowsControl
    {
        public bool ShowTimeout { get; set; }

        public void Bind(ref PollSpeedConfig config)
        {
            BeginRows("Poll timers", "");
            AddRow("Poll Speed (s)", config, null, "PollSpeed");
            if (ShowTimeout)
            {
                AddRow("Timeout (s)", config, null, "Timeout");
            }
            EndRows();
        }
    }
}
