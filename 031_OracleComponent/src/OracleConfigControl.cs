/*
 * Fills the shared database settings panels from an OracleConfig built from the device config,
 * passing the connection token as a getter so it is read from that config.
 */
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace OracleComponent
{
    /// <summary>Oracle device configuration control: 033's database settings control over OracleConfig.</summary>
    public class OracleConfigControl : DatabaseConfigControl
    {
        protected override void Bind(DeviceConfig machineConfig)
        {
            var config = new OracleConfig(ref machineConfig);
            Bind(config, () => config.ConnectionToken, config.ConnectionStatusConfiguration, config.TagConfiguration, config.ThresholdConfiguration, config.PollTimers);
        }
    }
}
