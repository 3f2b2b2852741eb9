/*
 * Adapts the generic database terminal to SQL Server. ProtocolLoadSettings passes the SQL Server
 * configuration sections to the base LoadSettings, and NewConnection builds a SqlConnection from
 * the connection token. ErrorCode turns a SqlException into text carrying its error number.
 */
using System.Data.Common;
using System.Data.SqlClient;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Terminals;

namespace SQLServerComponent
{
    /// <summary>033's database terminal over System.Data.SqlClient: each poll opens a fresh SQL Server connection.</summary>
    public class SQLServerTerminal : DatabaseTerminal<SqlException>
    {
        protected override bool ProtocolLoadSettings(DeviceConfig deviceConfig)
        {
            var config = new SQLServerConfig(ref deviceConfig);
            return LoadSettings(() => config.ConnectionToken, config.ConnectionStatusConfiguration, config.TagConfiguration, config.ThresholdConfiguration, config.PollTimers);
        }

        protected override DbConnection NewConnection(string connectionToken)
        {
            // The token is used as the connection string as given, and the connection is only
            // constructed here, not opened.
            return new SqlConnection(connectionToken);
        }

        protected override string ErrorCode(SqlException ex)
        {
            // For example, a SqlException with Number 42 gives "SQL Server Error code: 42".
            return "SQL Server Error code: " + ex.Number;
        }
    }
}
