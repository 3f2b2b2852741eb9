/*
 * Shows the connection-status messages as a grid of rows, each with an enable box and Start and
 * End texts bound to a ConnectionStatusConfig.
 */
using Predator.CNCService.Plugins.Standard_Configurations;

namespace Predator.CNCService.Plugins.Standard_GUI
{
    /// <summary>The connection messages of a ConnectionStatusConfig: no response, error response, unavailable.</summary>
    public class ConnectionMachineStatusControl : ConfigRowsControl
    {
        /// <summary>
        /// Both optional rows are shown by default. A host clears a flag before Bind, as the
        /// database panel does with ShowUnavailable, because Bind reads the flags only while it
        /// builds the rows.
        /// </summary>
        public ConnectionMachineStatusControl()
        {
            ShowErrorResponse = true;
            ShowUnavailable = true;
        }

        public bool ShowErrorResponse { get; set; }
        public bool ShowUnavailable { get; set; }

        public void Bind(ref ConnectionStatusConfig config)
        {
            BeginRows("Connection", "Start", "End");
            AddRow("No Response", config, "EnableNoResponse", "StartNoResponse", "EndNoResponse");
            if (ShowErrorResponse)
            {
                AddRow("Error Response", config, "EnableErrorResponse", "StartErrorResponse", "EndErrorResponse");
            }
            if (ShowUnavailable)
            {
                AddRow("Unavailable", config, "EnableUnavailable", "StartUnavailable", "EndUnavailable");
            }
            EndRows();
        }
    }
}
