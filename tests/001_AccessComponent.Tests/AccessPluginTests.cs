/*
 * Drives the database plug-in end to end. Settings builds a DeviceConfig through AccessConfig with
 * two SQL tag queries and one threshold query against the sample file. Poll runs it from the
 * PluginFactory through a TerminalRecorder and stops once enough messages came, and each test
 * checks the recorded messages and errors. The cases cover a good poll, a path that cannot be
 * opened, thresholds on a non-enterprise install, a failing query with a text-valued threshold,
 * the configuration control's save of user name and password, and the factory's description.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs;
using TestSupport;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace AccessComponent.Tests
{
    /// <summary>
    /// The part's sample Access file (table MACHINE: ID 1, STATUS 'RUNNING', PARTS 42, SPINDLE_LOAD 55.5) read through
    /// unixODBC and the mdbtools driver registered in 001_AccessComponent/odbc/odbcinst.ini.
    /// </summary>
    public class AccessPluginTests
    {
        private static readonly string Folder = AppDomain.CurrentDomain.BaseDirectory;
        private readonly IPluginFactory m_Factory = new PluginFactory();
        /// <summary>
        /// xUnit builds a new instance of the class for every test, so each test records into its
        /// own recorder and sees none of another test's messages or errors.
        /// </summary>
        private readonly TerminalRecorder m_Run = new TerminalRecorder();

        static AccessPluginTests()
        {
            // A static constructor runs once, before the first test creates an instance. So the
            // ODBC driver manager already looks in the output folder's odbc directory for its
            // odbcinst.ini when the plug-in opens its first connection.
            Environment.SetEnvironmentVariable("ODBCSYSINI", Path.Combine(Folder, "odbc"));
        }

        /// <summary>
        /// Every test starts from these settings: tag 0 and tag 1 query STATUS and PARTS, and the
        /// threshold defaults to SPINDLE_LOAD of row 1. In these C# literals \\Value is the text
        /// \Value, which the recorded messages show replaced by the query result, e.g. "Status
        /// \Value" becomes "Status RUNNING".
        /// </summary>
        private static DeviceConfig Settings(string databasePath, string thresholdQuery = "SELECT SPINDLE_LOAD FROM MACHINE WHERE ID = 1")
        {
            var config = new DeviceConfig();
            var access = new AccessConfig(ref config) { DatabasePath = databasePath };
            access.PollTimers.PollSpeed = 1;
            access.ConnectionStatusConfiguration.EnableErrorResponse = true;
            // This is the message a failed connection reports; the missing-path test expects it
            // first.
            access.ConnectionStatusConfiguration.StartErrorResponse = "database error";
            SetTag(access.TagConfiguration[0], "SELECT STATUS FROM MACHINE WHERE ID = 1", "Status \\Value");
            SetTag(access.TagConfiguration[1], "SELECT PARTS FROM MACHINE", "Parts \\Value");
            access.ThresholdTagConfiguration[0].Enabled = true;
            access.ThresholdTagConfiguration[0].Tag = thresholdQuery;
            access.ThresholdTagConfiguration[0].Output = "Load \\Value";
            return config;
        }

        private static void SetTag(TagEntryConfig tag, string query, string start)
        {
            tag.Enabled = true;
            tag.Tag = query;
            tag.Start = start;
        }

        /// <summary>Loads the settings into the factory's terminal and polls until <paramref name="expected"/> messages came (5 s at most).</summary>
        private List<string> Poll(DeviceConfig settings, bool enterprise, int expected)
        {
            m_Run.Start(m_Factory, settings, enterprise).WaitFor(expected);
            m_Run.Stop();
            return m_Run.Messages;
        }

        [Fact]
        public void PollRunsEveryTagQueryAndTheThreshold()
        {
            List<string> messages = Poll(Settings(Path.Combine(Folder, "sample.mdb")), true, 3);

            // Tag 0, tag 1, then the threshold's load of 55.5, in that order; only the first three
            // messages are compared.
            Assert.Equal(new[] { "Status RUNNING", "Parts 42", "Load 55.5" }, messages.Take(3));
            Assert.Empty(m_Run.Errors);
        }

        /// <summary>
        /// Both a path to no file and an empty path must fail when the connection opens, give the
        /// configured start error message first and log the opening error.
        /// </summary>
        [Theory]
        [InlineData("/tmp/001-no-such-file.mdb")]
        [InlineData("")]
        public void MissingOrEmptyDatabasePathReportsTheConnectErrorState(string path)
        {
            List<string> messages = Poll(Settings(path), true, 1);

            Assert.Equal("database error", messages.First());
            Assert.Contains(m_Run.Errors, e => e.Contains("Error while opening connection"));
        }

        [Fact]
        public void OutsideEnterpriseThresholdsAreLoggedAndNotRun()
        {
            List<string> messages = Poll(Settings(Path.Combine(Folder, "sample.mdb")), false, 2);

            // The whole list is compared, so on a non-enterprise install the threshold adds no
            // message; the plug-in logs that it skipped the enterprise-only entry instead.
            Assert.Equal(new[] { "Status RUNNING", "Parts 42" }, messages);
            Assert.Contains(m_Run.Errors, e => e.StartsWith("Enterprise feature enabled on non-enterprise install: Threshold Tag"));
        }

        [Fact]
        public void FailedTagQueryAndTextThresholdAreLoggedAndSkipped()
        {
            // The threshold now reads STATUS, whose 'RUNNING' is no number, and tag 0 names a
            // column the table lacks. Each failure is logged and skipped, so tag 1's "Parts 42"
            // becomes the first message.
            DeviceConfig settings = Settings(Path.Combine(Folder, "sample.mdb"), "SELECT STATUS FROM MACHINE");
            // A fresh AccessConfig over the same DeviceConfig edits it in place; the asserts below
            // depend on the change reaching settings.
            new AccessConfig(ref settings).TagConfiguration[0].Tag = "SELECT NO_SUCH_COLUMN FROM MACHINE";
            List<string> messages = Poll(settings, true, 1);

            Assert.Equal("Parts 42", messages.First());
            Assert.Contains(m_Run.Errors, e => e.StartsWith("Failed to read query: SELECT NO_SUCH_COLUMN"));
            Assert.Contains(m_Run.Errors, e => e.Contains("has a value of 'RUNNING' which is not a number"));
        }

        [Fact]
        public void ConfigControlSavesEditsAndRefusesNoSettings()
        {
            DeviceConfig settings = Settings(Path.Combine(Folder, "sample.mdb"));
            var ui = new ConfigControlForm(m_Factory);
            // Loading no settings is refused, before any form shows the control.
            Assert.False(ui.Config.LoadConfiguration(null, true));
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, true));
                // The two text boxes are found by name among all descendants of the plug-in's
                // control.
                Control userName = Descendants(ui.Control).Single(c => c.Name == "UserNameTextBox");
                Control password = Descendants(ui.Control).Single(c => c.Name == "PasswordTextBox");
                userName.Text = "monitor";
                password.Text = "secret";
                Assert.True(ui.Config.IsSettingsValid());
            }
            // The settings are read back after the form is disposed. The saved user name and
            // password also end the connection token as UID=monitor;PWD=secret;.
            DeviceConfig saved = ui.Config.FinalConfiguration(settings);
            var access = new AccessConfig(ref saved);
            Assert.Equal("monitor", access.UserName);
            Assert.Equal("secret", access.Password);
            Assert.EndsWith("UID=monitor;PWD=secret;", access.ConnectionToken);
            Assert.True(ui.Changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            // The factory must describe the plug-in under this name with non-empty details.
            Assert.False(string.IsNullOrEmpty(PluginAssert.Describes(m_Factory, "Microsoft Access").Details));
        }

    }
}
