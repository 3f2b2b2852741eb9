// Test helper: stubs/SqlServer started as a process of its own.
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;

namespace TestSupport
{
    /// <summary>stubs/SqlServer on a free loopback port over a SQLite file of its own, started once it listens.</summary>
    public sealed class SqlServerProcess : IDisposable
    {
        public const string User = "sa", Password = "secret";
        public readonly string DatabasePath = Path.GetTempFileName();
        public readonly int Port = Ports.Free();
        private readonly Process m_Process;

        public SqlServerProcess()
        {
            string script = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sql_server.py");
            m_Process = Process.Start(new ProcessStartInfo("/usr/bin/python3", $"\"{script}\" \"{DatabasePath}\" --port {Port} --user {User} --password {Password}")
                                      { UseShellExecute = false, RedirectStandardOutput = true });
            var listening = new ManualResetEventSlim();
            m_Process.OutputDataReceived += (s, e) => listening.Set();
            m_Process.BeginOutputReadLine();
            if (!listening.Wait(15000))
                throw new InvalidOperationException("The SQL Server stand-in did not start on port " + Port);
        }

        /// <summary>The server name the plug-ins' settings take.</summary>
        public string ServerName => "127.0.0.1," + Port;

        /// <summary>Runs each statement through SqlClient; the rows of the last one, each as its values joined by "|".</summary>
        public List<string> Run(params string[] statements)
        {
            var rows = new List<string>();
            using (var connection = new SqlConnection($"Data Source={ServerName};Initial Catalog=test;User ID={User};Password={Password}"))
            {
                connection.Open();
                foreach (string statement in statements)
                {
                    rows.Clear();
                    using (SqlDataReader reader = new SqlCommand(statement, connection).ExecuteReader())
                        while (reader.Read())
                            rows.Add(string.Join("|", Enumerable.Range(0, reader.FieldCount).Select(i => Convert.ToString(reader.GetValue(i), CultureInfo.InvariantCulture))));
                }
            }
            return rows;
        }

        public void Dispose()
        {
            m_Process.Kill();
            m_Process.WaitForExit();
            File.Delete(DatabasePath);
        }
    }
}
