// Test helper: a throwaway database on the Firebird server that .ci/run starts.
using System;
using System.IO;
using System.Text.RegularExpressions;
using FirebirdSql.Data.FirebirdClient;

namespace TestSupport
{
    /// <summary>A database of its own on the Firebird server (127.0.0.1:3050), set up by the given SQL, dropped on Dispose.</summary>
    public abstract class FirebirdTestDatabase : IDisposable
    {
        public readonly string Path = "/tmp/fb-test-" + Guid.NewGuid().ToString("N") + ".fdb";
        public readonly string Password = Regex.Match(File.ReadAllText("/etc/firebird/3.0/SYSDBA.password"), "ISC_PASSWORD=\"?([^\"\\s]*)").Groups[1].Value;

        protected FirebirdTestDatabase(params string[] setup)
        {
            FbConnection.CreateDatabase(ConnectionString);
            using (var connection = new FbConnection(ConnectionString))
            {
                connection.Open();
                foreach (string sql in setup)
                {
                    new FbCommand(sql, connection).ExecuteNonQuery();
                }
            }
        }

        public string ConnectionString
        {
            get { return "DataSource=127.0.0.1;Database=" + Path + ";User=SYSDBA;Password=" + Password + ";Pooling=false"; }
        }

        public void Dispose()
        {
            FbConnection.ClearAllPools();
            FbConnection.DropDatabase(ConnectionString);
        }
    }

    /// <summary>A database whose table MACHINE holds one row: STATUS 'RUNNING', PARTS 42, SPINDLE_LOAD 55.5.</summary>
    public sealed class MachineDatabase : FirebirdTestDatabase
    {
        public MachineDatabase()
            : base("CREATE TABLE MACHINE (STATUS VARCHAR(20), PARTS INTEGER, SPINDLE_LOAD DOUBLE PRECISION)",
                   "INSERT INTO MACHINE VALUES ('RUNNING', 42, 55.5)")
        {
        }
    }
}
