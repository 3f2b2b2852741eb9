/*
 * Drives the OPC plug-in end to end against the server list named by POPCDRIVER_FILE, which the
 * constructor points at opc-servers.txt beside the test binary. Settings builds a DeviceConfig
 * with a server name, per-tag message templates and no-response texts, and SetThreshold adds one
 * threshold tag to it. Start hands the config to a TerminalRecorder, whose messages and errors
 * each test then checks. The tests cover reading tags and a threshold, recovery after an unknown
 * server name is corrected, the ten-tag and threshold limits without enterprise, per-tag read
 * failures, and the configuration form's tabs and saved server name.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;
using TestSupport;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace OPCComponent.Tests
{
    /// <summary>The OPC driver stand-in reads opc-servers.txt (one server, Test.OPCServer.1, and its tags).</summary>
    public class OPCPluginTests
    {
        private readonly IPluginFactory m_Factory = new PluginFactory();
        /// <summary>
        /// Built with the Trimmed option and used by every Start call within a test, so all of that
        /// test's messages and errors collect in the same lists.
        /// </summary>
        private readonly TerminalRecorder m_Run = new TerminalRecorder(TerminalRecorder.Trimmed);

        public OPCPluginTests()
        {
            // Environment variables are process-wide, so this setting also reaches any other test
            // running in the same process.
            Environment.SetEnvironmentVariable("POPCDRIVER_FILE", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "opc-servers.txt"));
        }

        private static DeviceConfig Settings(string server, params string[] tags)
        {
            var config = new DeviceConfig { DeviceName = "OPC test" };
            // OPCConfig takes the DeviceConfig by reference, and its setters fill the same config
            // that the method returns.
            var opc = new OPCConfig(ref config) { MachineURL = server };
            opc.PollTimers.PollSpeed = 1;
            opc.ConnectionStatusConfiguration.EnableNoResponse = true;
            opc.ConnectionStatusConfiguration.StartNoResponse = "not found";
            opc.ConnectionStatusConfiguration.EndNoResponse = "found";
            // Tag i gets the template '<tag> \Value'. For example, Machine.PartCount produces
            // 'Machine.PartCount 42' once \Value is replaced by the value read.
            for (uint i = 0; i < tags.Length; i++)
            {
                opc.TagConfiguration[i].Enabled = true;
                opc.TagConfiguration[i].Tag = tags[i];
                opc.TagConfiguration[i].Start = tags[i] + " \\Value";
            }
            return config;
        }

        private static void SetThreshold(DeviceConfig config, string tag)
        {
            // A second OPCConfig over the same DeviceConfig adds threshold slot 0 next to the tags
            // that Settings wrote.
            var opc = new OPCConfig(ref config);
            opc.ThresholdTagConfiguration[0].Enabled = true;
            opc.ThresholdTagConfiguration[0].Tag = tag;
            opc.ThresholdTagConfiguration[0].Output = "Threshold \\Value";
        }

        private ITerminal Start(DeviceConfig settings, bool enterprise)
        {
            return m_Run.Start(m_Factory, settings, enterprise).Terminal;
        }

        [Fact]
        public void PollReadsTheTagsAndTheThresholdFromTheNamedServer()
        {
            DeviceConfig settings = Settings("Test.OPCServer.1", "Machine.State", "Machine.PartCount");
            SetThreshold(settings, "Spindle.Speed");
            ITerminal terminal = Start(settings, true);
            // Messages arrive in tag slot order and then the threshold, which is the order checked
            // below.
            List<string> messages = m_Run.WaitFor(3);
            Assert.True(terminal.isResponding());
            Assert.True(terminal.Disconnect());

            Assert.Equal(new[] { "Machine.State Running", "Machine.PartCount 42", "Threshold 1200.5" }, messages);
            Assert.Empty(m_Run.Errors);
        }

        [Fact]
        public void AnUnknownServerIsNotFoundUntilTheNameIsFound()
        {
            DeviceConfig settings = Settings("No.Such.Server", "Machine.State");
            ITerminal terminal = Start(settings, true);
            // With an unknown name, the first poll yields only the StartNoResponse text, and the
            // terminal reports not responding.
            Assert.Equal(new[] { "not found" }, m_Run.WaitFor(1));
            Assert.False(terminal.isResponding());

            // MachineURL is changed on the live config, and a later poll picks it up, emitting the
            // EndNoResponse text 'found' before the tag value.
            settings.SetString("MachineURL", "Test.OPCServer.1");
            List<string> messages = m_Run.WaitFor(3);
            Assert.True(terminal.isResponding());
            Assert.True(terminal.Disconnect());
            Assert.Equal(new[] { "not found", "found", "Machine.State Running" }, messages);
        }

        [Fact]
        public void WithoutEnterpriseOnlyTheFirstTenTagsAreReadAndThresholdsAreLogged()
        {
            // Ten copies of Machine.State fill slots 0 to 9, and Machine.PartCount lands in slot
            // 10, the first slot past the limit.
            DeviceConfig settings = Settings("Test.OPCServer.1", Enumerable.Repeat("Machine.State", 10).Concat(new[] { "Machine.PartCount" }).ToArray());
            SetThreshold(settings, "Spindle.Speed");
            ITerminal terminal = Start(settings, false);
            // A fixed wait rather than a message count is used, because the test asserts that
            // nothing beyond the ten messages arrives.
            Thread.Sleep(1500);
            Assert.True(terminal.Disconnect());

            Assert.Equal(Enumerable.Repeat("Machine.State Running", 10), m_Run.Messages);
            // Slot 10 and threshold slot 0 each log one error naming their zero-based index,
            // instead of producing a message.
            Assert.Equal(new[] { "Enterprise feature enabled on non-enterprise install: Tag: '10' - Machine.PartCount",
                                 "Enterprise feature enabled on non-enterprise install: Threshold Tag: '0' - Spindle.Speed" }, m_Run.Errors);
        }

        [Fact]
        public void AnUnknownTagAndATextThresholdAreLoggedAndTheOtherTagsRead()
        {
            // No.Such.Tag cannot join the group, yet slot 1 still reads. Machine.Mode answers
            // 'Auto', which the threshold cannot use as a number.
            DeviceConfig settings = Settings("Test.OPCServer.1", "No.Such.Tag", "Machine.PartCount");
            SetThreshold(settings, "Machine.Mode");
            ITerminal terminal = Start(settings, true);
            List<string> messages = m_Run.WaitFor(1);
            // The extra 200 ms gives the threshold read time to log its error after the first
            // message arrives.
            Thread.Sleep(200);
            Assert.True(terminal.Disconnect());

            Assert.Equal(new[] { "Machine.PartCount 42" }, messages);
            Assert.Contains("Attempted to read No.Such.Tag, from Test.OPCServer.1. Unable to add item to group.\r\n", m_Run.Errors);
            Assert.Contains(m_Run.Errors, e => e.Contains("Tag Machine.Mode has a value of 'Auto' which is not a number."));
        }

        [Fact]
        public void ConfigControlSavesTheServerNameAndHidesEnterpriseTabs()
        {
            DeviceConfig settings = Settings("Test.OPCServer.1", "Machine.State");
            var ui = new ConfigControlForm(m_Factory);
            // Loading a null configuration must return false.
            Assert.False(ui.Config.LoadConfiguration(null, true));
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, false));
                TabControl tabs = Descendants(ui.Control).OfType<TabControl>().Single();
                // With the second argument false, only the Connection tab and the first tag page
                // appear. Reloading with true below gives eleven pages.
                Assert.Equal(new[] { "Connection", "Tag 1 - 10" }, tabs.TabPages.Cast<TabPage>().Select(p => p.Text));
                Assert.True(Descendants(ui.Control).OfType<ConnectionMachineStatusControl>().Single().Height > 100);
                Assert.Equal(0, ui.Changes);

                // The server name is typed into the PingAddressBox, which FinalConfiguration later
                // returns as MachineURL.
                Descendants(ui.Control).OfType<PingAddressBox>().Single().Text = "Other.OPCServer.2";
                Assert.True(ui.Config.IsSettingsValid());
                Assert.True(ui.Config.LoadConfiguration(settings, true));
                Assert.Equal(11, tabs.TabPages.Count);
            }
            Assert.Equal("Other.OPCServer.2", ui.Config.FinalConfiguration(settings).GetString("MachineURL", null));
            // Changes was zero after the first load, so the edit and the reload must have raised
            // at least one change notice.
            Assert.True(ui.Changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            Assert.Equal(ProtocolStyle.ETHERNET, PluginAssert.Describes(m_Factory, "OPC").Style);
        }
    }
}
