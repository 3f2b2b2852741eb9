/*
 * Connects the shared database settings control to Firebird configuration: Bind wraps the device
 * configuration in a FirebirdSQLConfig and passes its connection, status, tag, threshold and
 * poll-timer sections to the base Bind.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace FirebirdSQLComponent
{
    /// <summary>Firebird device configuration control: 033's database settings control over FirebirdSQLConfig.</summary>
    public class FirebirdSQLConfigControl : DatabaseConfigControl
    {
        protected override void Bind(DeviceConfig machineConfig)
        {
            var config = new FirebirdSQLConfig(ref machineConfig);
            // As for SQL Server, the connection token goes in as a delegate, so the base Bind gets
            // a way to read the property instead of one captured value.
            Bind(config, () => config.ConnectionToken, config.ConnectionStatusConfiguration, config.TagConfiguration, config.ThresholdConfiguration, config.PollTimers);
        }
    }
}
