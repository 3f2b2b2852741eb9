/*
 * Connects the shared database settings control to SQL Server configuration: Bind wraps the device
 * configuration in a SQLServerConfig and passes its connection, status, tag, threshold and
 * poll-timer sections to the base Bind.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace SQLServerComponent
{
    /// <summary>SQL Server device configuration control: 033's database settings control over SQLServerConfig.</summary>
    public class SQLServerConfigControl : DatabaseConfigControl
    {
        protected override void Bind(DeviceConfig machineConfig)
        {
            var config = new SQLServerConfig(ref machineConfig);
            // The connection token goes in as a delegate rather than a string, so the base Bind
            // gets a way to read the property instead of one captured value.
            Bind(config, () => config.ConnectionToken, config.ConnectionStatusConfiguration, config.TagConfiguration, config.ThresholdConfiguration, config.PollTimers);
        }
    }
}
