/*
 * Runs the Firebird plug-in's terminal against one shared MachineDatabase and compares the
 * recorded messages and errors. Settings fills two tag queries and a spindle-load threshold, with
 * a connect error response. Poll starts the terminal as an enterprise install, waits for a given
 * number of messages and stops it. The last two tests check the config control and the factory's
 * description.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.GUI;
using TestSupport;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace FirebirdSQLComponent.Tests
{
    /// <summary>
    /// xUnit builds one MachineDatabase for the whole class and passes it to the constructor, so
    /// every test uses the same database file and password.
    /// </summary>
    public class FirebirdPluginTests : IClassFixture<MachineDatabase>
    {
        private readonly MachineDatabase m_Database;
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly TerminalRecorder m_Run = new TerminalRecorder();

        public FirebirdPluginTests(MachineDatabase database)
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
            // Tag slots 0 and 1 give the "Status" and "Parts" messages, in that order within one
            // poll.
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
        private List<string> Poll(DeviceConfig settings, int expected)
        {
            m_Run.Start(m_Factory, settings, true).WaitFor(expected);
            m_Run.Stop();
            return m_Run.Messages;
        }

        [Fact]
        public void PollRunsEveryTagQueryAndTheThreshold()
        {
            List<string> messages = Poll(Settings(m_Database.Path, m_Database.Password), 3);

            // Polling may add more messages before Stop, so only the first pass of three is
            // compared.
            Assert.Equal(new[] { "Status RUNNING", "Parts 42", "Load 55.5" }, messages.Take(3));
            Assert.Empty(m_Run.Errors);
        }

        [Fact]
        public void MissingDatabaseReportsTheConnectErrorState()
        {
            // A database path that does not exist makes the connection fail. The first message is
            // the error response; later polls may repeat it, so only First is checked.
            List<string> messages = Poll(Settings("/tmp/fb015-no-such-database.fdb", m_Database.Password), 1);

            Assert.Equal("database error", messages.First());
            Assert.Contains(m_Run.Errors, e => e.Contains("Error while opening connection"));
        }

        [Fact]
        public void ConfigControlSavesEditsAndRefusesAnEmptyServer()
        {
            DeviceConfig settings = Settings(m_Database.Path, m_Database.Password);
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, true));
                PingAddressBox server = Descendants(ui.Control).OfType<PingAddressBox>().Single();

                server.Text = "localhost";
                Assert.True(ui.Config.IsSettingsValid());
                server.Text = "";
                Assert.False(ui.Config.IsSettingsValid());
            }
            // FinalConfiguration returns the empty server name even though IsSettingsValid refused
            // it.
            Assert.Equal("", ui.Config.FinalConfiguration(settings).GetString("ServerName", null));
            Assert.True(ui.Changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            Assert.False(string.IsNullOrEmpty(PluginAssert.Describes(m_Factory, "Firebird SQL").Details));
        }
    }
}
