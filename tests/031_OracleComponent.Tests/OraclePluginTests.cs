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
using Xunit;

namespace OracleComponent.Tests
{
    /// <summary>A database of its own on the Firebird server behind the Oracle client stand-in (127.0.0.1:3050), dropped afterwards.</summary>
    public class OracleDatabase : IDisposable
    {
        public readonly string Path = "/tmp/ora031-test-" + Guid.NewGuid().ToString("N") + ".fdb";
        public readonly string Password = Regex.Match(File.ReadAllText("/etc/firebird/3.0/SYSDBA.password"), "ISC_PASSWORD=\"?([^\"\\s]*)").Groups[1].Value;

        public OracleDatabase()
        {
            FbConnection.CreateDatabase(ConnectionString);
            using (var connection = new FbConnection(ConnectionString))
            {
                connection.Open();
                new FbCommand("CREATE TABLE MACHINE (STATUS VARCHAR(20), PARTS INTEGER, SPINDLE_LOAD DOUBLE PRECISION)", connection).ExecuteNonQuery();
                new FbCommand("INSERT INTO MACHINE VALUES ('RUNNING', 42, 55.5)", connection).ExecuteNonQuery();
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

    public class OraclePluginTests : IClassFixture<OracleDatabase>
    {
        private readonly OracleDatabase m_Database;
        private readonly IPluginFactory m_Factory = new PluginFactory();

        public OraclePluginTests(OracleDatabase database)
        {
            m_Database = database;
        }

        private DeviceConfig Settings(string password)
        {
            var config = new DeviceConfig();
            var oracle = new OracleConfig(ref config) { ServerName = "127.0.0.1", DatabaseName = m_Database.Path, UserName = "SYSDBA", Password = password };
            oracle.PollTimers.PollSpeed = 1;
            oracle.ConnectionStatusConfiguration.EnableErrorResponse = true;
            oracle.ConnectionStatusConfiguration.StartErrorResponse = "database error";
            string[] queries = { "SELECT STATUS FROM MACHINE", "SELECT PARTS FROM MACHINE" };
            for (uint i = 0; i < queries.Length; i++)
            {
                oracle.TagConfiguration[i].Enabled = true;
                oracle.TagConfiguration[i].Tag = queries[i];
                oracle.TagConfiguration[i].Start = "Tag" + i + " \\Value";
            }
            oracle.ThresholdConfiguration[0].Enabled = true;
            oracle.ThresholdConfiguration[0].Tag = "SELECT SPINDLE_LOAD FROM MACHINE";
            oracle.ThresholdConfiguration[0].Output = "Load \\Value";
            return config;
        }

        /// <summary>Loads the settings into the factory's terminal (enterprise), polls until <paramref name="expected"/> messages came (5 s at most).</summary>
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
            List<string> messages = Poll(Settings(m_Database.Password), 3, errors);

            Assert.Equal(new[] { "Tag0 RUNNING", "Tag1 42", "Load 55.5" }, messages.Take(3));
            Assert.Empty(errors);
        }

        [Fact]
        public void WrongPasswordReportsTheConnectErrorState()
        {
            var errors = new List<string>();
            List<string> messages = Poll(Settings("wrong-password"), 1, errors);

            Assert.Equal("database error", messages.First());
            Assert.Contains(errors, e => e.StartsWith("Oracle Error code: 335544472"));
        }

        [Fact]
        public void ConfigControlSavesEditsAndRefusesAnEmptyUserName()
        {
            DeviceConfig settings = Settings(m_Database.Password);
            IConfigControl configControl = m_Factory.GetConfigControl();
            string path = System.IO.Path.GetTempFileName();
            using (var form = new Form())
            {
                form.Controls.Add((Control)configControl);
                form.Show();
                Assert.True(configControl.LoadConfiguration(settings, true));
                TextBox userName = Descendants((Control)configControl).OfType<TextBox>().Single(t => t.Name == "UserNameTextBox");

                userName.Text = "MONITOR";
                Assert.True(configControl.IsSettingsValid());
                configControl.FinalConfiguration(settings).Save(path);
                userName.Text = " ";
                Assert.False(configControl.IsSettingsValid());
            }
            Assert.Equal("MONITOR", DeviceConfig.Load(path).GetString("UserName", null));
            File.Delete(path);
        }

        private static IEnumerable<Control> Descendants(Control control)
        {
            return control.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c)));
        }
    }
}
