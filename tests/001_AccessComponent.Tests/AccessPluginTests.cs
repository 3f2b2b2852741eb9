using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations.EntryConfigs;
using Predator.CNCService.Plugins.Standard_GUI;
using Xunit;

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

        static AccessPluginTests()
        {
            Environment.SetEnvironmentVariable("ODBCSYSINI", Path.Combine(Folder, "odbc"));
        }

        private static DeviceConfig Settings(string databasePath, string thresholdQuery = "SELECT SPINDLE_LOAD FROM MACHINE WHERE ID = 1")
        {
            var config = new DeviceConfig();
            var access = new AccessConfig(ref config) { DatabasePath = databasePath };
            access.PollTimers.PollSpeed = 1;
            access.ConnectionStatusConfiguration.EnableErrorResponse = true;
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
        private List<string> Poll(DeviceConfig settings, bool enterprise, int expected, List<string> errors)
        {
            ITerminal terminal = m_Factory.GetTerminal();
            terminal.Enterprise = enterprise;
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
            List<string> messages = Poll(Settings(Path.Combine(Folder, "sample.mdb")), true, 3, errors);

            Assert.Equal(new[] { "Status RUNNING", "Parts 42", "Load 55.5" }, messages.Take(3));
            Assert.Empty(errors);
        }

        [Theory]
        [InlineData("/tmp/001-no-such-file.mdb")]
        [InlineData("")]
        public void MissingOrEmptyDatabasePathReportsTheConnectErrorState(string path)
        {
            var errors = new List<string>();
            List<string> messages = Poll(Settings(path), true, 1, errors);

            Assert.Equal("database error", messages.First());
            Assert.Contains(errors, e => e.Contains("Error while opening connection"));
        }

        [Fact]
        public void OutsideEnterpriseThresholdsAreLoggedAndNotRun()
        {
            var errors = new List<string>();
            List<string> messages = Poll(Settings(Path.Combine(Folder, "sample.mdb")), false, 2, errors);

            Assert.Equal(new[] { "Status RUNNING", "Parts 42" }, messages);
            Assert.Contains(errors, e => e.StartsWith("Enterprise feature enabled on non-enterprise install: Threshold Tag"));
        }

        [Fact]
        public void FailedTagQueryAndTextThresholdAreLoggedAndSkipped()
        {
            DeviceConfig settings = Settings(Path.Combine(Folder, "sample.mdb"), "SELECT STATUS FROM MACHINE");
            new AccessConfig(ref settings).TagConfiguration[0].Tag = "SELECT NO_SUCH_COLUMN FROM MACHINE";
            var errors = new List<string>();
            List<string> messages = Poll(settings, true, 1, errors);

            Assert.Equal("Parts 42", messages.First());
            Assert.Contains(errors, e => e.StartsWith("Failed to read query: SELECT NO_SUCH_COLUMN"));
            Assert.Contains(errors, e => e.Contains("has a value of 'RUNNING' which is not a number"));
        }

        [Fact]
        public void ConfigControlSavesEditsAndRefusesNoSettings()
        {
            DeviceConfig settings = Settings(Path.Combine(Folder, "sample.mdb"));
            IConfigControl configControl = m_Factory.GetConfigControl();
            int changes = 0;
            configControl.SettingsChanged += (s, e) => changes++;
            Assert.False(configControl.LoadConfiguration(null, true));
            using (var form = new Form())
            {
                form.Controls.Add((Control)configControl);
                form.Show();
                Assert.True(configControl.LoadConfiguration(settings, true));
                Control userName = Descendants((Control)configControl).Single(c => c.Name == "UserNameTextBox");
                Control password = Descendants((Control)configControl).Single(c => c.Name == "PasswordTextBox");
                userName.Text = "monitor";
                password.Text = "secret";
                Assert.True(configControl.IsSettingsValid());
            }
            DeviceConfig saved = configControl.FinalConfiguration(settings);
            var access = new AccessConfig(ref saved);
            Assert.Equal("monitor", access.UserName);
            Assert.Equal("secret", access.Password);
            Assert.EndsWith("UID=monitor;PWD=secret;", access.ConnectionToken);
            Assert.True(changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            PluginInformation info = m_Factory.GetProtocolInformation();
            Assert.Equal("Microsoft Access", info.Name);
            Assert.False(string.IsNullOrEmpty(info.Details));
            Assert.Equal(64, info.Icon.Width);
        }

        private static IEnumerable<Control> Descendants(Control control)
        {
            return control.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c)));
        }
    }
}
