/*
 * Lists the fixed tags sent to the Secure application. The first three are protocol elements
 * naming the driver and database. The last four are data elements whose Key is used to read
 * responses back.
 */
using Predator.CNCService.Plugins.Secure;

namespace SecureGerberComponent.SecureGerberDevice
{
    internal static class RequestTags
    {
        public static readonly RequestTag Driver = new RequestTag("DRVR", "SQL Server");
        /// <summary>
        /// This tag and the C200MT tag share the key "DBNM"; Device adds exactly one of them per
        /// configure.
        /// </summary>
        public static readonly RequestTag ParagonDatabaseName = new RequestTag("DBNM", "LIGHTNING");
        public static readonly RequestTag C200MTDatabaseName = new RequestTag("DBNM", "cidbsql");
        public static readonly RequestTag Cycling = new RequestTag("Cycling", "105:1");
        public static readonly RequestTag Paused = new RequestTag("Paused", "100:2");
        public static readonly RequestTag EmergencyStop = new RequestTag("EmergencyStop", "400:3404");
        public static readonly RequestTag ProgramNumber = new RequestTag("ProgramNumber", "105:1:M");
    }
}
