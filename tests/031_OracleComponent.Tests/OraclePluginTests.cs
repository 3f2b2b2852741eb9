/*
 * Tests the database plug-in against a MachineDatabase fixture that xUnit creates once and shares
 * across the class. Settings fills a DeviceConfig with the fixture's path, a given password, two
 * tag queries and one threshold query. Poll starts the factory's terminal in enterprise mode,
 * waits for a count of messages, then stops it. The tests check that results arrive in
 * tag-then-threshold order, that a bad password yields the error-response text and a coded error,
 * and that the form saves a user name and rejects a blank one.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using TestSupport;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace OracleComponent.Tests
{
    public class OraclePluginTests : IClassFixture<MachineDatabase>
    {
        private readonly MachineDatabase m_Database;
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly TerminalRecorder m_Run = new TerminalRecorder();

        public OraclePluginTests(MachineDatabase database)
        {
            m_Database = database;
        }

        private DeviceConfig Settings(string password)
        {
            var config = new DeviceConfig();
            // The server is the loopback address and DatabaseName is the fixture's file path, so
            // the database must be reachable locally as SYSDBA.
            var oracle = new OracleConfig(ref config) { ServerName = "127.0.0.1", DatabaseName = m_Database.Path, UserName = "SYSDBA", Password = password };
            oracle.PollTimers.PollSpeed = 1;
            oracle.ConnectionStatusConfiguration.EnableErrorResponse = true;
            oracle.ConnectionStatusConfiguration.StartErrorResponse = "database error";
            string[] queries = { "SELECT STATUS FROM MACHINE", "SELECT PARTS FROM MACHINE" };
            for (uint i = 0; i < queries.Length; i++)
            {
                oracle.TagConfiguration[i].Enabled = true;
                oracle.TagConfiguration[i].Tag = queries[i];
                // The templates become 'Tag0 \Value' and 'Tag1 \Value', which give 'Tag0 RUNNING'
                // and 'Tag1 42' for the query results expected below.
                oracle.TagConfiguration[i].Start = "Tag" + i + " \\Value";
            }
            // Threshold slot 0 runs its own query and reports through 'Load \Value', which is the
            // third message expected.
            oracle.ThresholdConfiguration[0].Enabled = true;
            oracle.ThresholdConfiguration[0].Tag = "SELECT SPINDLE_LOAD FROM MACHINE";
            oracle.ThresholdConfiguration[0].Output = "Load \\Value";
            return config;
        }

        /// <summary>Loads the settings into the factory's terminal (enterprise), polls until <paramref name="expected"/> messages came (5 s at most).</summary>
        private List<string> Poll(DeviceConfig settings, int expected)
        {
            // Messages is returned after Stop, so it holds everything logged up to stopping, which
            // may be more than the expected count.
            m_Run.Start(m_Factory, settings, true).WaitFor(expected);
            m_Run.Stop();
            return m_Run.Messages;
        }

        [Fact]
        public void PollRunsEveryTagQueryAndTheThreshold()
        {
            List<string> messages = Poll(Settings(m_Database.Password), 3);

            // Take(3) allows later polls that were logged before Stop, so only the first round's
            // order is fixed.
            Assert.Equal(new[] { "Tag0 RUNNING", "Tag1 42", "Load 55.5" }, messages.Take(3));
            Assert.Empty(m_Run.Errors);
        }

        [Fact]
        public void WrongPasswordReportsTheConnectErrorState()
        {
            // The first message is the StartErrorResponse text set in Settings, and the errors
            // carry the database's numeric code.
            List<string> messages = Poll(Settings("wrong-password"), 1);

            Assert.Equal("database error", messages.First());
            Assert.Contains(m_Run.Errors, e => e.StartsWith("Oracle Error code: 335544472"));
        }

        [Fact]
        public void ConfigControlSavesEditsAndRefusesAnEmptyUserName()
        {
            DeviceConfig settings = Settings(m_Database.Password);
            var ui = new ConfigControlForm(m_Factory);
            DeviceConfig saved;
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, true));
                // The field is found by its control name, so renaming UserNameTextBox breaks this
                // lookup.
                TextBox userName = Descendants(ui.Control).OfType<TextBox>().Single(t => t.Name == "UserNameTextBox");

                userName.Text = "MONITOR";
                Assert.True(ui.Config.IsSettingsValid());
                // The config is saved while the name is still MONITOR. The single space set next
                // then counts as empty and fails validation.
                saved = ui.Saved(settings);
                userName.Text = " ";
                Assert.False(ui.Config.IsSettingsValid());
            }
            Assert.Equal("MONITOR", saved.GetString("UserName", null));
        }
    }
}
