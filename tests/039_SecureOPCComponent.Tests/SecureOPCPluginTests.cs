/*
 * Drives the Secure OPC plugin end to end. Each test builds a DeviceConfig with Settings and
 * starts a terminal through the recorder against an AgentProcess on a local port. It then checks
 * the ordered messages and errors the recorder captured, together with the command lines the agent
 * logged. Agents are seeded with name=value answers, and some tests rewrite them mid-run with
 * Write to provoke failures, stale values and reconfiguration. The last two tests need no agent:
 * one edits the configuration control in a form, the other checks the factory's description.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;
using TestSupport;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace SecureOPCComponent.Tests
{
    /// <summary>The first poll waits 8 s (3 s after connecting, 5 s after configuring), later ones 3 s.</summary>
    public class SecureOPCPluginTests : IDisposable
    {
        private readonly IPluginFactory m_Factory = new PluginFactory();
        /// <summary>
        /// One recorder per test instance; Dispose releases it after each test, also when an
        /// assertion throws.
        /// </summary>
        private readonly TerminalRecorder m_Run = new TerminalRecorder(TerminalRecorder.Trimmed);

        /// <summary>
        /// Points the settings at the local agent's port, polls every second and sets texts for the
        /// start and end of no response. Each name in tags fills the tag slot of the same index
        /// with output "name \Value", so slot 0 reading Machine.State as Running reports
        /// "Machine.State Running". A non-null threshold fills threshold slot 0, reported as
        /// "threshold &lt;value&gt;"; null leaves thresholds untouched.
        /// </summary>
        private static DeviceConfig Settings(int port, string threshold, params string[] tags)
        {
            var config = new DeviceConfig { DeviceName = "Secure OPC test" };
            // The wrapper is built over config by ref and its properties are written into it,
            // which is why config itself is returned.
            var opc = new SecureOPCConfig(ref config) { MachineIP = "127.0.0.1:" + port, OPCServerName = "Test.OPCServer.1" };
            opc.PollTimers.PollSpeed = 1;
            opc.ConnectionStatusConfiguration.EnableNoResponse = true;
            opc.ConnectionStatusConfiguration.StartNoResponse = "no response";
            opc.ConnectionStatusConfiguration.EndNoResponse = "responding";
            for (uint i = 0; i < tags.Length; i++)
            {
                opc.TagConfiguration[i].Enabled = true;
                opc.TagConfiguration[i].Tag = tags[i];
                opc.TagConfiguration[i].Start = tags[i] + " \\Value";
            }
            if (threshold != null)
            {
                opc.ThresholdTagConfiguration[0].Enabled = true;
                opc.ThresholdTagConfiguration[0].Tag = threshold;
                opc.ThresholdTagConfiguration[0].Output = "threshold \\Value";
            }
            return config;
        }

        private void WaitFor(params string[] messages)
        {
            // Passes only when the recorded list equals messages exactly and in order, so a
            // missing, extra or reordered message keeps it waiting for up to 20 s.
            m_Run.Until(() => m_Run.Messages.SequenceEqual(messages), 20000);
        }

        public void Dispose()
        {
            m_Run.Dispose();
        }

        [Fact]
        public void PollReadsTheTagsAndTheThresholdThroughTheAgent()
        {
            // The agent answers each name with its value; the PROBE entry sets what it replies to
            // a probe.
            using (var agent = new AgentProcess("PROBE=PROBE_OK", "Machine.State=Running", "Machine.PartCount=42", "Spindle.Speed=1200.5"))
            {
                m_Run.Start(m_Factory, Settings(agent.Port, "Spindle.Speed", "Machine.State", "Machine.PartCount"), true);
                // Tags arrive in slot order and the threshold after them.
                WaitFor("Machine.State Running", "Machine.PartCount 42", "threshold 1200.5");
                Assert.True(m_Run.Terminal.isResponding());
                // The logged line shows the configure command's form (server, numbered tags,
                // numbered threshold tags) and the agent's reply; a count of one means later polls
                // do not configure again.
                Assert.Equal(1, agent.Count("CONFIGURE OPCS=Test.OPCServer.1 Tag 0=Machine.State Tag 1=Machine.PartCount Threshold Tag 0=Spindle.Speed -> CONFIGURE_OK"));
                Assert.Empty(m_Run.Errors);
            }
        }

        [Fact]
        public void SettingsLoadedAgainSendTheNewServerName()
        {
            using (var agent = new AgentProcess("Machine.State=Running"))
            {
                m_Run.Start(m_Factory, Settings(agent.Port, null, "Machine.State"), true);
                WaitFor("Machine.State Running");
                // A second, separate config that differs only in the server name.
                DeviceConfig settings = Settings(agent.Port, null, "Machine.State");
                new SecureOPCConfig(ref settings).OPCServerName = "Other.OPCServer.2";
                Assert.True(m_Run.Terminal.LoadSettings(settings));
                // The running terminal must send a new CONFIGURE carrying the new name, exactly
                // once.
                Assert.True(SpinWait.SpinUntil(() => agent.Count("CONFIGURE OPCS=Other.OPCServer.2") == 1, 20000));
            }
        }

        [Fact]
        public void NoAgentReportsNoResponse()
        {
            // Nothing listens on a free port, so connecting fails and the no-response start text
            // is the only message.
            m_Run.Start(m_Factory, Settings(Ports.Free(), null, "Machine.State"), true);
            WaitFor("no response");
            Assert.False(m_Run.Terminal.isResponding());
        }

        [Fact]
        public void WithoutEnterpriseOnlyTheFirstTenTagsAreReadAndTheRestIsLogged()
        {
            using (var agent = new AgentProcess("Machine.State=Running", "Machine.PartCount=42", "Spindle.Speed=1200.5"))
            {
                // Eleven tags: Machine.State in slots 0 to 9 and Machine.PartCount in slot 10, the
                // first slot beyond ten.
                string[] tags = Enumerable.Repeat("Machine.State", 10).Concat(new[] { "Machine.PartCount" }).ToArray();
                m_Run.Start(m_Factory, Settings(agent.Port, "Spindle.Speed", tags), false);
                // Only the ten Machine.State reads arrive; neither slot 10 nor the threshold is
                // reported.
                WaitFor(Enumerable.Repeat("Machine.State Running", 10).ToArray());
                Assert.Equal(new[] { "Enterprise feature enabled on non-enterprise install: Tag: '10' - Machine.PartCount",
                                     "Enterprise feature enabled on non-enterprise install: Threshold Tag: '0' - Spindle.Speed" }, m_Run.Errors);
                Assert.Equal(1, agent.Count("CONFIGURE OPCS=Test.OPCServer.1 Tag 0=Machine.State"));
                // Output is scanned under its own lock; no line sent to the agent names slot 10 or
                // any threshold tag.
                lock (agent.Output) Assert.DoesNotContain(agent.Output, l => l.Contains("Tag 10") || l.Contains("Threshold Tag"));
            }
        }

        [Fact]
        public void AnUnconfiguredAgentOrAStaleValueSendsTheConfigurationAgainAndAFailedProbeDoesNot()
        {
            // The agent first fails every configure, so the terminal reports no response.
            using (var agent = new AgentProcess("CONFIGURE=CONFIGURE_FAIL no OPC server", "Machine.State=Running", "Machine.Mode=Auto"))
            {
                m_Run.Start(m_Factory, Settings(agent.Port, "Machine.Mode", "Machine.State", "No.Such.Tag"), true);
                WaitFor("no response");
                // Write replaces the agent's answers: configuring no longer fails and
                // Machine.State comes back marked stale.
                agent.Write("Machine.State=Running|STALE", "Machine.Mode=Auto");
                WaitFor("no response", "responding", "Machine.State Running");
                // Two errors are expected: the unknown tag fails its read, and the threshold tag
                // returns text where a number is needed.
                m_Run.Until(() => m_Run.Errors.Count == 2, 20000);
                Assert.Equal("Read error: failure reading from 'Test.OPCServer.1' with tag: 'No.Such.Tag", m_Run.Errors[0]);
                Assert.Contains("Tag Machine.Mode has a value of 'Auto' which is not a number.", m_Run.Errors[1]);

                // Probes now fail while the state value is fresh.
                agent.Write("PROBE=PROBE_FAIL", "Machine.State=Running");
                WaitFor("no response", "responding", "Machine.State Running", "no response");
                m_Run.Until(() => agent.Count("PROBE -> PROBE_FAIL") == 2, 20000);
                // Three configures: the one that failed, the one after the agent was rewritten and
                // the one for the stale value; the two failed probes add none.
                Assert.Equal(3, agent.Count("CONFIGURE OPCS=Test.OPCServer.1"));
                Assert.False(m_Run.Terminal.isResponding());
            }
        }

        [Fact]
        public void ConfigControlBindsEditsAndSavesAndShowsEnterpriseTabs()
        {
            // Port 8195 only fills the address box; no agent runs in this test.
            DeviceConfig settings = Settings(8195, null, "Machine.State");
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, false));
                TabControl tabs = Descendants(ui.Control).OfType<TabControl>().Single();
                // Without enterprise only the connection page and the first ten tags are shown;
                // reloading with enterprise below gives eleven pages.
                Assert.Equal(new[] { "Connection", "Tag 1 - 10" }, tabs.TabPages.Cast<TabPage>().Select(p => p.Text));
                Assert.True(Descendants(ui.Control).OfType<ConnectionMachineStatusControl>().Single().Height > 100);
                List<TextBox> boxes = Descendants(ui.Control).OfType<TextBox>().ToList();
                Assert.Equal("127.0.0.1:8195", boxes.OfType<PingAddressBox>().Single().Text);
                // Loading settings does not count as a change.
                Assert.Equal(0, ui.Changes);

                boxes.OfType<PingAddressBox>().Single().Text = "localhost:8196";
                boxes.Single(b => b.Name == "OPCServerNameTextBox").Text = "Other.OPCServer.2";
                Assert.True(ui.Config.IsSettingsValid());
                // The values saved below still carry the edits made before this second load.
                Assert.True(ui.Config.LoadConfiguration(settings, true));
                Assert.Equal(11, tabs.TabPages.Count);
            }
            // Read after the form is disposed: the edits are stored under MachineIP and
            // OPCServerName, and slot 0's tag under Tag0.
            DeviceConfig saved = ui.Saved(settings);
            Assert.Equal("localhost:8196", saved.GetString("MachineIP", null));
            Assert.Equal("Other.OPCServer.2", saved.GetString("OPCServerName", null));
            Assert.Equal("Machine.State", saved.GetString("Tag0", null));
            Assert.True(ui.Changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            PluginAssert.Describes(m_Factory, "Secure OPC");
        }
    }
}
