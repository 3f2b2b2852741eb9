/*
 * Supplies the Oracle-specific parts of the database terminal. Settings load from an OracleConfig,
 * connections are OracleConnection objects built from the connection token, and Oracle exceptions
 * become text that carries their error code.
 */
using System.Data.Common;
using Oracle.ManagedDataAccess.Client;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Terminals;

namespace OracleComponent
{
    /// <summary>033's database terminal over the Oracle client: each poll opens a fresh Oracle connection.</summary>
    public class OracleTerminal : DatabaseTerminal<OracleException>
    {
        protected override bool ProtocolLoadSettings(DeviceConfig deviceConfig)
        {
            var config = new OracleConfig(ref deviceConfig);
            return LoadSettings(() => config.ConnectionToken, config.ConnectionStatusConfiguration, config.TagConfiguration, config.ThresholdConfiguration, config.PollTimers);
        }

        protected override DbConnection NewConnection(string connectionToken)
        {
            return new OracleConnection(connectionToken);
        }

        protected override string ErrorCode(OracleException ex)
        {
            // For example, an exception with ErrorCode 12345 gives "Oracle Error code: 12345".
            return "Oracle Error code: " + ex.ErrorCode;
        }
    }
}
