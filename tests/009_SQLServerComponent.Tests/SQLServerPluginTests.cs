using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;
using Xunit;

namespace SQLServerComponent.Tests
{
    /// <summary>No SQL Server runs here: the terminal is pointed at a loopback port where nothing listens.</summary>
    public class SQLServerPluginTests
    {
        private readonly IPluginFactory m_Factory = new PluginFactory();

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
        private List<string> Poll(DeviceConfig settings, List<string> errors)
        {
            ITerminal terminal = m_Factory.GetTerminal();
            terminal.Enterprise = true;
            var messages = new List<string>();
            terminal.MessageReceived += (s, e) => { lock (messages) messages.Add(e.Message); };
            terminal.LogError += (s, e) => { lock (errors) errors.Add(e.Message); };
            Assert.True(terminal.LoadSettings(settings));
            Assert.True(terminal.Connect());
            SpinWait.SpinUntil(() => { lock (messages) return messages.Count >= 1; }, 30000);
            Assert.True(terminal.Disconnect());
            return messages;
        }

        [Fact]
        public void PollWhereNothingListensReportsTheConnectErrorState()
        {
            var errors = new List<string>();
            List<string> messages = Poll(Settings(), errors);

            Assert.Equal(new[] { "database error" }, messages);
            Assert.Contains(errors, e => e.StartsWith("SQL Server Error code:") && e.Contains("SqlException"));
        }

        [Fact]
        public void UndecodablePasswordIsLoggedAndReportsTheConnectErrorState()
        {
            DeviceConfig settings = Settings();
            settings.SetString("Password", "not encoded!");
            var errors = new List<string>();
            List<string> messages = Poll(settings, errors);

            Assert.Equal(new[] { "database error" }, messages);
            Assert.Contains(errors, e => e.StartsWith("Error while opening connection.") && e.Contains("ConnectionString"));
        }

        [Fact]
        public void ConfigControlSavesEditsAndRefusesAnEmptyServer()
        {
            DeviceConfig settings = Settings();
            IConfigControl configControl = m_Factory.GetConfigControl();
            int changes = 0;
            configControl.SettingsChanged += (s, e) => changes++;
            using (var form = new Form())
            {
                form.Controls.Add((Control)configControl);
                form.Show();
                Assert.True(configControl.LoadConfiguration(settings, true));
                PingAddressBox server = Descendants((Control)configControl).OfType<PingAddressBox>().Single();

                server.Text = "db.example";
                Assert.True(configControl.IsSettingsValid());
                Assert.Equal("db.example", settings.GetString("ServerName", null));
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
            Assert.Equal("SQL Server", info.Name);
            Assert.Equal(ProtocolStyle.Network, info.Style);
            Assert.NotNull(info.Icon);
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

        private static IEnumerable<Control> Descendants(Control control)
        {
            return control.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c)));
        }
    }
}
