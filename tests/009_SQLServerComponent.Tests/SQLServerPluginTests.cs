/*
 * Each test sets up the SQL Server plug-in through a DeviceConfig, starts the factory's terminal
 * through a TerminalRecorder and compares the messages and errors it recorded. The first Settings
 * overload builds a complete config with one status query and a connect error response. The
 * overload taking a SqlServerProcess adds more tag queries from slot 1 on, plus a threshold query.
 * Poll tests seed the server process with a table and one row before the terminal starts. The
 * other tests check the config control, the factory's description and the connection token built
 * from the settings.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.GUI;
using TestSupport;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace SQLServerComponent.Tests
{
    /// <summary>The terminal polls the SQL Server stand-in (stubs/SqlServer), whose database each poll test seeds.</summary>
    public class SQLServerPluginTests
    {
        /// <summary>
        /// Creates the table that every tag and threshold query reads; each poll test inserts its
        /// own row after it.
        /// </summary>
        private const string Seed = "CREATE TABLE [MACHINE] (ID INTEGER, STATUS TEXT, PARTS INTEGER, SPINDLE_LOAD REAL)";

        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly TerminalRecorder m_Run = new TerminalRecorder();

        /// <summary>
        /// Gives a config that needs no running server; only TagConfiguration[0] is filled, so a
        /// poll's first message is "Status " followed by the query result, e.g. "Status Running".
        /// </summary>
        private static DeviceConfig Settings(string server = "127.0.0.1,1", string password = "monitor")
        {
            var config = new DeviceConfig();
            // The method returns config rather than sql, because SQLServerConfig edits the
            // DeviceConfig it is given; the tests later read the same values back with GetString.
            var sql = new SQLServerConfig(ref config) { ServerName = server, DatabaseName = "demo", UserName = "monitor", Password = password };
            sql.PollTimers.PollSpeed = 30;
            // With EnableErrorResponse on, a failed connection produces the message "database
            // error", which the password tests compare against.
            sql.ConnectionStatusConfiguration.EnableErrorResponse = true;
            sql.ConnectionStatusConfiguration.StartErrorResponse = "database error";
            sql.TagConfiguration[0].Enabled = true;
            sql.TagConfiguration[0].Tag = "SELECT STATUS FROM MACHINE";
            sql.TagConfiguration[0].Start = "Status \\Value";
            return config;
        }

        /// <summary>Loads the settings into the factory's terminal and polls until the first message came (30 s at most).</summary>
        private List<string> Poll(DeviceConfig settings)
        {
            // The true argument starts it as an enterprise install; WaitFor stops at the first
            // message or after 30 s, and Stop ends polling before the list is read.
            m_Run.Start(m_Factory, settings, true).WaitFor(1, 30000);
            m_Run.Stop();
            return m_Run.Messages;
        }

        /// <summary>Settings for <paramref name="server"/> with the tag queries from the second on and a threshold query.</summary>
        private static DeviceConfig Settings(SqlServerProcess server, string password, params string[] tags)
        {
            // The base settings keep tag slot 0, the status query, so the new queries start at
            // slot 1.
            DeviceConfig config = Settings(server.ServerName, password);
            // A second SQLServerConfig over the same config only changes the user name and leaves
            // the server, database and password from the base settings.
            var sql = new SQLServerConfig(ref config) { UserName = SqlServerProcess.User };
            // Tag i goes to slot i + 1; with ten tags, slots 1 to 10 are filled, and slot 10 is
            // the eleventh tag overall.
            for (uint i = 0; i < tags.Length; i++)
            {
                sql.TagConfiguration[i + 1].Enabled = true;
                sql.TagConfiguration[i + 1].Tag = tags[i];
                sql.TagConfiguration[i + 1].Start = "Tag \\Value";
            }
            sql.ThresholdConfiguration[0].Enabled = true;
            sql.ThresholdConfiguration[0].Tag = "SELECT SPINDLE_LOAD FROM MACHINE WHERE ID = 1";
            sql.ThresholdConfiguration[0].Output = "Load \\Value";
            return config;
        }

        [Fact]
        public void PollGivesTheTagsAndTheNumericThresholdFromTheDatabase()
        {
            using (var server = new SqlServerProcess())
            {
                server.Run(Seed, "INSERT INTO MACHINE VALUES (1, 'Running', 42, 63.5)");
                // WaitFor(3) waits for one message each from the status tag, the parts tag and the
                // threshold.
                m_Run.Start(m_Factory, Settings(server, SqlServerProcess.Password, "SELECT [PARTS] FROM [MACHINE] WHERE [ID] = 1"), true).WaitFor(3);
                m_Run.Stop();
            }

            Assert.Equal(new[] { "Status Running", "Tag 42", "Load 63.5" }, m_Run.Messages);
            Assert.Empty(m_Run.Errors);
        }

        [Fact]
        public void WithoutEnterpriseOnlyTheFirstTenTagsAreReadAndTheEleventhAndThresholdsAreLogged()
        {
            using (var server = new SqlServerProcess())
            {
                server.Run(Seed, "INSERT INTO MACHINE VALUES (1, 'Running', 42, 63.5)");
                // "SELECT 1" to "SELECT 10" fill slots 1 to 10. Without enterprise the messages
                // stop at slot 9 ("Tag 9"), and slot 10 and threshold 0 appear only in Errors.
                string[] tags = Enumerable.Range(1, 10).Select(i => "SELECT " + i).ToArray();
                m_Run.Start(m_Factory, Settings(server, SqlServerProcess.Password, tags), false).WaitFor(10);
                m_Run.Stop();
            }

            Assert.Equal(new[] { "Status Running" }.Concat(Enumerable.Range(1, 9).Select(i => "Tag " + i)), m_Run.Messages);
            Assert.Equal(new[] { "Enterprise feature enabled on non-enterprise install: Tag: '10' - SELECT 10",
                                 "Enterprise feature enabled on non-enterprise install: Threshold Tag: '0' - SELECT SPINDLE_LOAD FROM MACHINE WHERE ID = 1" }, m_Run.Errors);
        }

        [Fact]
        public void AWrongPasswordIsRefusedAndReportsTheConnectErrorState()
        {
            using (var server = new SqlServerProcess())
            {
                // The server is running but the login uses a wrong password, so the only message
                // is the connect error response; the error line is expected to carry code 18456.
                Assert.Equal(new[] { "database error" }, Poll(Settings(server, "wrong")));
            }

            Assert.Contains(m_Run.Errors, e => e.StartsWith("SQL Server Error code: 18456") && e.Contains("Login failed"));
        }

        [Fact]
        public void UndecodablePasswordIsLoggedAndReportsTheConnectErrorState()
        {
            DeviceConfig settings = Settings();
            // Writing the raw Password key skips the SQLServerConfig property, so the stored value
            // cannot be read back as a password; the logged error names ConnectionString.
            settings.SetString("Password", "not encoded!");
            List<string> messages = Poll(settings);

            Assert.Equal(new[] { "database error" }, messages);
            Assert.Contains(m_Run.Errors, e => e.StartsWith("Error while opening connection.") && e.Contains("ConnectionString"));
        }

        [Fact]
        public void ConfigControlSavesEditsAndRefusesAnEmptyServer()
        {
            DeviceConfig settings = Settings();
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, true));
                PingAddressBox server = Descendants(ui.Control).OfType<PingAddressBox>().Single();

                // The edit reaches the settings at once: GetString returns the new name before
                // FinalConfiguration is called.
                server.Text = "db.example";
                Assert.True(ui.Config.IsSettingsValid());
                Assert.Equal("db.example", settings.GetString("ServerName", null));
                server.Text = "";
                Assert.False(ui.Config.IsSettingsValid());
            }
            // After the form is disposed, FinalConfiguration still returns the last edit, the
            // empty name, even though IsSettingsValid refused it.
            Assert.Equal("", ui.Config.FinalConfiguration(settings).GetString("ServerName", null));
            Assert.True(ui.Changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            Assert.Equal(ProtocolStyle.Network, PluginAssert.Describes(m_Factory, "SQL Server").Style);
        }

        [Theory]
        [InlineData("ServerName")]
        [InlineData("Server")]
        [InlineData("UserName")]
        [InlineData("Password")]
        public void ConnectionTokenIsEmptyWhenAPartIsBlank(string key)
        {
            DeviceConfig settings = Settings();
            // The name keys get whitespace only and Password gets an empty string; in each case
            // the token is empty instead of a partial connection string.
            settings.SetString(key, key == "Password" ? "" : "  ");
            Assert.Equal("", new SQLServerConfig(ref settings).ConnectionToken);
        }

        [Fact]
        public void ConnectionTokenKeepsSeparatorsInsideTheirValues()
        {
            DeviceConfig settings = Settings();
            // The values hold ';', '=' and quotes. Parsing the token back with
            // SqlConnectionStringBuilder returns each one whole, so the database name cannot add
            // its own Integrated Security key.
            var sql = new SQLServerConfig(ref settings) { DatabaseName = "plant;Integrated Security=true", Password = "p=w;\"x'" };

            var parsed = new SqlConnectionStringBuilder(sql.ConnectionToken);
            Assert.Equal("127.0.0.1,1", parsed.DataSource);
            Assert.Equal("plant;Integrated Security=true", parsed.InitialCatalog);
            Assert.Equal("monitor", parsed.UserID);
            Assert.Equal("p=w;\"x'", parsed.Password);
            Assert.False(parsed.IntegratedSecurity);
        }
    }
}
