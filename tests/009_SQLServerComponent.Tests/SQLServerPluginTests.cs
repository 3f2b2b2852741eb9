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
    /// <summary>No SQL Server runs here: the terminal is pointed at a loopback port where nothing listens.</summary>
    public class SQLServerPluginTests
    {
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly TerminalRecorder m_Run = new TerminalRecorder();

        private static DeviceConfig Settings()
        {
            var config = new DeviceConfig();
            var sql = new SQLServerConfig(ref config) { ServerName = "127.0.0.1,1", DatabaseName = "demo", UserName = "monitor", Password = "monitor" };
            sql.PollTimers.PollSpeed = 30;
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
            m_Run.Start(m_Factory, settings, true).WaitFor(1, 30000);
            m_Run.Stop();
            return m_Run.Messages;
        }

        [Fact]
        public void PollWhereNothingListensReportsTheConnectErrorState()
        {
            List<string> messages = Poll(Settings());

            Assert.Equal(new[] { "database error" }, messages);
            Assert.Contains(m_Run.Errors, e => e.StartsWith("SQL Server Error code:") && e.Contains("SqlException"));
        }

        [Fact]
        public void UndecodablePasswordIsLoggedAndReportsTheConnectErrorState()
        {
            DeviceConfig settings = Settings();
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

                server.Text = "db.example";
                Assert.True(ui.Config.IsSettingsValid());
                Assert.Equal("db.example", settings.GetString("ServerName", null));
                server.Text = "";
                Assert.False(ui.Config.IsSettingsValid());
            }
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
            settings.SetString(key, key == "Password" ? "" : "  ");
            Assert.Equal("", new SQLServerConfig(ref settings).ConnectionToken);
        }

        [Fact]
        public void ConnectionTokenKeepsSeparatorsInsideTheirValues()
        {
            DeviceConfig settings = Settings();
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
