using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;
using FirebirdSql.Data.FirebirdClient;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;
using Xunit;

namespace FirebirdSQLComponent.Tests
{
    /// <summary>A database of its own on the Firebird server that .ci/run starts (127.0.0.1:3050), dropped afterwards.</summary>
    public class FirebirdDatabase : IDisposable
    {
        public readonly string Path = "/tmp/fb015-test-" + Guid.NewGuid().ToString("N") + ".fdb";
        public readonly string Password = Regex.Match(File.ReadAllText("/etc/firebird/3.0/SYSDBA.password"), "ISC_PASSWORD=\"?([^\"\\s]*)").Groups[1].Value;

        public FirebirdDatabase()
        {
            FbConnection.CreateDatabase(ConnectionString);
            using (var connection = new FbConnection(ConnectionString))
            {
                connection.Open();
                foreach (string sql in new[] { "CREATE TABLE MACHINE (STATUS VARCHAR(20), PARTS INTEGER, SPINDLE_LOAD DOUBLE PRECISION)",
                                               "INSERT INTO MACHINE VALUES ('RUNNING', 42, 55.5)" })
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

    public class FirebirdPluginTests : IClassFixture<FirebirdDatabase>
    {
        private readonly FirebirdDatabase m_Database;
        private readonly IPluginFactory m_Factory = new PluginFactory();

        public FirebirdPluginTests(FirebirdDatabase database)
        {
            m_Database = database;
        }

        private DeviceConfig Settings(string database, string password)
        {
            var config = new DeviceConfig();
            var firebird = new FirebirdSQLConfig(ref config) { ServerName = "127.0.0.1", DatabaseName = database, UserName = "SYSDBA", Password = password };
            firebird.PollTimers.PollSpeed = 1;
            firebird.ConnectionStatusConfiguration.EnableErrorResponse = true;
            firebird.ConnectionStatusConfiguration.StartErrorResponse = "database error";
            SetTag(firebird.TagConfiguration[0], "SELECT STATUS FROM MACHINE", "Status \\Value");
            SetTag(firebird.TagConfiguration[1], "SELECT PARTS FROM MACHINE", "Parts \\Value");
            firebird.ThresholdConfiguration[0].Enabled = true;
            firebird.ThresholdConfiguration[0].Tag = "SELECT SPINDLE_LOAD FROM MACHINE";
            firebird.ThresholdConfiguration[0].Output = "Load \\Value";
            return config;
        }

        private static void SetTag(Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs.TagEntryConfig tag, string query, string start)
        {
            tag.Enabled = true;
            tag.Tag = query;
            tag.Start = start;
        }

        /// <summary>Loads the settings into the factory's terminal, polls until <paramref name="expected"/> messages came (5 s at most).</summary>
        private List<string> Poll(DeviceConfig settings, int expected, List<string> errors)
        {
            ITerminal terminal = m_Factory.GetTerminal();
            terminal.Enterprise = true;
            var messages = new List<string>();
            terminal.MessageReceived += (s, e) => { lock (messages) messages.Add(e.Message); };
            terminal.LogError += (s, e) => { lock (errors) errors.Add(e.Message); };
            Assert.True(terminal.LoadSettings(settings));
            Assert.True(terminal.Connect());
            SpinWait.SpinUntil(() => { lock (messages) return messages.Count >= expected; }, 5000);
            Assert.True(terminal.Disconnect());
            return messages;
        }

        [Fact]
        public void PollRunsEveryTagQueryAndTheThreshold()
        {
            var errors = new List<string>();
            List<string> messages = Poll(Settings(m_Database.Path, m_Database.Password), 3, errors);

            Assert.Equal(new[] { "Status RUNNING", "Parts 42", "Load 55.5" }, messages.Take(3));
            Assert.Empty(errors);
        }

        [Fact]
        public void MissingDatabaseReportsTheConnectErrorState()
        {
            var errors = new List<string>();
            List<string> messages = Poll(Settings("/tmp/fb015-no-such-database.fdb", m_Database.Password), 1, errors);

            Assert.Equal("database error", messages.First());
            Assert.Contains(errors, e => e.Contains("Error while opening connection"));
        }

        [Fact]
        public void ConfigControlSavesEditsAndRefusesAnEmptyServer()
        {
            DeviceConfig settings = Settings(m_Database.Path, m_Database.Password);
            IConfigControl configControl = m_Factory.GetConfigControl();
            int changes = 0;
            configControl.SettingsChanged += (s, e) => changes++;
            using (var form = new Form())
            {
                form.Controls.Add((Control)configControl);
                form.Show();
                Assert.True(configControl.LoadConfiguration(settings, true));
                PingAddressBox server = Descendants((Control)configControl).OfType<PingAddressBox>().Single();

                server.Text = "localhost";
                Assert.True(configControl.IsSettingsValid());
                server.Text = "";
                Assert.False(configControl.IsSettingsValid());
            }
            Assert.Equal("", configControl.FinalConfiguration(settings).GetString("ServerName", null));
            Assert.True(changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            PluginInformation info = m_Factory.GetProtocolInformation();
            Assert.Equal("Firebird SQL", info.Name);
            Assert.False(string.IsNullOrEmpty(info.Details));
            Assert.Equal(64, info.Icon.Width);
        }

        private static IEnumerable<Control> Descendants(Control control)
        {
            return control.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c)));
        }
    }
}
