/*
 * Drives the Secure HID plugin against a local AgentProcess that answers PROBE and CONFIGURE
 * requests and hands out queued input lines. Settings sets up two regex entries whose output
 * templates fill \Value1 and \Value2 from the capture groups, so each agent line can yield one
 * message per matching enabled entry. The tests start the terminal, feed lines through Append or
 * Write, and compare the leading recorded messages or the agent's logged request -> reply
 * exchanges. Further tests cover reconfiguration, a port with no agent, which hot key and folder
 * settings reach CONFIGURE, a failed configure or probe, the ten-entry limit without enterprise,
 * and the config control's tabs, locking, regex test dialog and saving.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using SecureHIDComponent.Configuration;
using TestSupport;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace SecureHIDComponent.Tests
{
    public class SecureHIDPluginTests : IDisposable
    {
        private readonly IPluginFactory m_Factory = new PluginFactory();
        /// <summary>
        /// Unlike the Gerber recorder, this one is built without the Trimmed option.
        /// </summary>
        private readonly TerminalRecorder m_Run = new TerminalRecorder();

        /// <summary>Settings polling the agent every second with two patterns (entries 0 and 1).</summary>
        private static DeviceConfig Settings(int port)
        {
            var config = new DeviceConfig { DeviceName = "HID test" };
            // HIDConfig takes config by ref and writes into it; the address carries the agent's
            // port after a colon.
            var hid = new HIDConfig(ref config) { Address = "127.0.0.1:" + port, HIDWindowUseHotKey = false, HIDWindowTitle = "Operator Input" };
            hid.PollTimers.PollSpeed = 1;
            hid.ConnectionStatus.EnableNoResponse = true;
            hid.ConnectionStatus.StartNoResponse = "no response";
            hid.ConnectionStatus.EndNoResponse = "responding;";
            // "JOB 4711 OP 20" matches both entries and gives "Job 4711 op 20" then "Operation
            // 20"; a line like "SCRAP 2" matches neither.
            SetEntry(hid[0], @"^JOB (\d+) OP (\d+)$", @"Job \Value1 op \Value2");
            SetEntry(hid[1], @"OP (\d+)", @"Operation \Value1");
            return config;
        }

        private static void SetEntry(RegexEntryConfig entry, string regex, string output)
        {
            entry.Enabled = true;
            entry.Regex = regex;
            entry.Output = output;
        }

        /// <summary>Waits (8 s at most) until the messages begin with <paramref name="messages"/>.</summary>
        private void WaitFor(params string[] messages)
        {
            // Only a prefix is compared, so later polls may add messages without failing the wait;
            // the tests that need an exact count check it separately.
            m_Run.Until(() => m_Run.Messages.Take(messages.Length).SequenceEqual(messages), 8000);
        }

        public void Dispose()
        {
            m_Run.Dispose();
        }

        [Fact]
        public void PollTurnsEachAgentLineIntoMessagesByEveryEnabledPattern()
        {
            using (var agent = new AgentProcess("PROBE=PROBE_OK", "LINE=JOB 4711 OP 20", "LINE=SCRAP 2"))
            {
                m_Run.Start(m_Factory, Settings(agent.Port));
                // Entry 0's message comes before entry 1's for the same line, and the SCRAP line
                // adds nothing.
                WaitFor("Job 4711 op 20", "Operation 20");
                // Append adds a line to the agent's script, which only entry 1 matches.
                agent.Append("LINE=REWORK OP 30");
                WaitFor("Job 4711 op 20", "Operation 20", "Operation 30");
                // The pause covers more polls, so the exact count proves a line is turned into
                // messages only once.
                Thread.Sleep(1500);
                lock (m_Run.Messages) Assert.Equal(3, m_Run.Messages.Count);
                Assert.True(m_Run.Terminal.isResponding());
                // Output[1] is the agent's second logged exchange, written as request -> reply.
                lock (agent.Output) Assert.Equal("CONFIGURE WNDT=Operator Input DKEY=WIN+S -> CONFIGURE_OK", agent.Output[1]);
            }
        }

        [Fact]
        public void SettingsLoadedAgainSendTheNewWindowTitle()
        {
            using (var agent = new AgentProcess("LINE=JOB 4711 OP 20"))
            {
                m_Run.Start(m_Factory, Settings(agent.Port));
                WaitFor("Job 4711 op 20");
                DeviceConfig settings = Settings(agent.Port);
                // Only the window title differs, so exactly one CONFIGURE with the new title
                // should follow.
                new HIDConfig(ref settings).HIDWindowTitle = "Scanner Input";
                Assert.True(m_Run.Terminal.LoadSettings(settings));
                Assert.True(SpinWait.SpinUntil(() => agent.Count("CONFIGURE WNDT=Scanner Input") == 1, 8000));
            }
        }

        [Fact]
        public void NoAgentReportsNoResponse()
        {
            m_Run.Start(m_Factory, Settings(Ports.Free()));
            WaitFor("no response");
            Assert.False(m_Run.Terminal.isResponding());
        }

        [Fact]
        public void ConfigurationSendsHotKeysByDefaultAndOnlyEnabledFolders()
        {
            // Port 0 is a placeholder until the agent exists; the address is set once the agent's
            // port is known.
            DeviceConfig settings = Settings(0);
            // A blank hot key is expected to come out as the default WIN+H; with the DNC hot key
            // off, the DNC window title is sent instead.
            var hid = new HIDConfig(ref settings) { HIDWindowUseHotKey = true, HIDHotKey = " ", DNCWindowUseHotKey = false, DNCWindowTitle = "DNC" };
            hid.WatchFolderEnable = true;
            hid.WatchFolder = "/tmp/watch";
            // The select folder has no enable flag set, so it is expected to be left out of
            // CONFIGURE.
            hid.SelectFolder = "/tmp/select";
            using (var agent = new AgentProcess("PROBE=PROBE_OK"))
            {
                hid.Address = "127.0.0.1:" + agent.Port;
                m_Run.Start(m_Factory, settings);
                // Three logged exchanges mean the CONFIGURE at index 1 has been answered.
                Assert.True(SpinWait.SpinUntil(() => { lock (agent.Output) return agent.Output.Count > 2; }, 8000));
                lock (agent.Output) Assert.Equal("CONFIGURE PKEY=WIN+H DWNDT=DNC WFLDR=/tmp/watch -> CONFIGURE_OK", agent.Output[1]);
            }
        }

        [Fact]
        public void UnconfiguredAgentIsConfiguredAgainAndAFailedProbeIsNoResponse()
        {
            using (var agent = new AgentProcess("CONFIGURE=CONFIGURE_FAIL no window", "LINE=JOB 1 OP 2"))
            {
                m_Run.Start(m_Factory, Settings(agent.Port));
                WaitFor("no response");
                // Write replaces the script and drops the failing CONFIGURE reply.
                agent.Write("LINE=JOB 1 OP 2");
                WaitFor("no response", "responding;", "Job 1 op 2", "Operation 2");
                // Exactly two configures happen: the failed one and the retry, with no repeat
                // after success.
                Assert.Equal(2, agent.Count("CONFIGURE WNDT=Operator Input"));

                // The appended reply makes the next probe fail, which turns into no response and a
                // logged error.
                agent.Append("PROBE=PROBE_FAIL");
                WaitFor("no response", "responding;", "Job 1 op 2", "Operation 2", "no response");
                lock (m_Run.Errors) Assert.Contains("No secure object, probe failed.", m_Run.Errors);
            }
        }

        [Fact]
        public void WithoutEnterpriseOnlyTheFirstTenPatternsApplyAndTheRestAreLogged()
        {
            DeviceConfig settings = Settings(0);
            var hid = new HIDConfig(ref settings);
            // With entry 1 off, "JOB 7 OP 1" matches only entry 0 among the first ten.
            hid[1].Enabled = false;
            // hid[10] is the eleventh entry and lies past the ten allowed without enterprise.
            SetEntry(hid[10], "JOB", "eleventh");
            using (var agent = new AgentProcess("LINE=JOB 7 OP 1"))
            {
                hid.Address = "127.0.0.1:" + agent.Port;
                m_Run.Start(m_Factory, settings);
                WaitFor("Job 7 op 1");
                Thread.Sleep(1500);
                lock (m_Run.Messages) Assert.Single(m_Run.Messages);
                // The eleventh entry is not applied; instead it is logged once, naming its index
                // and regex.
                Assert.Equal(new[] { "Enterprise feature enabled on non-enterprise install: Regex: '10' - JOB" }, m_Run.Errors);

                m_Run.Terminal.Disconnect();
                m_Run.Messages.Clear();
                agent.Append("LINE=JOB 8 OP 1");
                // After restarting with the third argument true, entry 10 applies and its message
                // follows entry 0's.
                m_Run.Start(m_Factory, settings, true);
                WaitFor("Job 8 op 1", "eleventh");
            }
        }

        [Fact]
        public void ConfigControlBindsEditsTestsARegexAndSaves()
        {
            DeviceConfig settings = Settings(8194);
            // Entry 0's sample becomes the sample the regex test dialog opens with.
            new HIDConfig(ref settings)[0].Sample = "JOB 1 OP 2";
            string dialog = null;
            var ui = new ConfigControlForm(m_Factory, new Form { Size = new System.Drawing.Size(700, 600) });
            using (ui.Form)
            {
                // The second argument decides how many tabs appear: six here and two on the reload
                // below.
                Assert.True(ui.Config.LoadConfiguration(settings, true));
                TabControl tabs = Descendants(ui.Control).OfType<TabControl>().Single();
                Assert.Equal(6, tabs.TabPages.Count);
                Assert.True(ui.Config.LoadConfiguration(settings, false));
                Assert.Equal(2, tabs.TabPages.Count);

                List<Control> controls = Descendants(ui.Control).ToList();
                Assert.Equal("127.0.0.1:8194", controls.Single(c => c.Name == "MachineURLTextBox").Text);
                Assert.Equal("Operator Input", controls.Single(c => c.Name == "HIDWindowTitleTextBox").Text);
                int changes = ui.Changes;
                controls.Single(c => c.Name == "MachineURLTextBox").Text = "127.0.0.1:8200";
                // Setting Text directly stands for a paste, which must still raise a change.
                Assert.True(ui.Changes > changes, "a pasted address is reported");
                // A chosen radio and a ticked folder unlock their boxes, and the regex test dialog below (over ticked row 1) changes no row.
                ((RadioButton)controls.Single(c => c.Name == "HIDWindowHotKeyRadioButton")).PerformClick();
                ((CheckBox)controls.Single(c => c.Name == "WatchFolderCheckBox")).Checked = true;
                // Checks the lock state: the hot key, watch folder and first regex boxes are
                // enabled while the window title box is locked.
                Func<bool> unlocked = () => new[] { "HIDHotKeyTextBox", "WatchFolderTextBox", "RegexTextBox1" }.All(n => controls.Single(c => c.Name == n).Enabled)
                    && !controls.Single(c => c.Name == "HIDWindowTitleTextBox").Enabled;
                Assert.True(unlocked());

                tabs.SelectedIndex = 1;
                // DoEvents lets the selected tab build its controls before they are searched.
                Application.DoEvents();
                Button test = Descendants(tabs.SelectedTab).OfType<Button>().Single(b => b.Name == "RegexTestButton1");
                // Row 1 on screen is entry 0 in the settings (Output0, Sample0); the helper
                // answers the dialog with a new output and sample and returns what the dialog was
                // opened with.
                dialog = AnswerRegexTest(test, @"\Value2 of job \Value1", "JOB 3 OP 4");
                Assert.Equal(@"\Value2 of job \Value1", Descendants(tabs.SelectedTab).Single(c => c.Name == "OutputTextBox1").Text);
                Assert.True(unlocked());
                ((CheckBox)Descendants(tabs.SelectedTab).Single(c => c.Name == "ItemEnableCheckBox4")).Checked = true;
                // Ticking a row's enable box unlocks that row's regex box.
                Assert.True(Descendants(tabs.SelectedTab).Single(c => c.Name == "RegexTextBox4").Enabled);
                Assert.True(ui.Config.IsSettingsValid());
            }
            // The dialog opened with entry 0's regex, output and sample, joined by '|'.
            Assert.Equal(@"^JOB (\d+) OP (\d+)$|Job \Value1 op \Value2|JOB 1 OP 2", dialog);
            DeviceConfig saved = ui.Saved(settings);
            // Saved values are stored as strings under their own keys, with booleans written as
            // "True".
            Assert.Equal("127.0.0.1:8200", saved.GetString("IPAddress", null));
            Assert.Equal("True", saved.GetString("HIDWindowUseHotKey", null));
            Assert.Equal("True", saved.GetString("WatchFolderEnable", null));
            Assert.Equal("True", saved.GetString("ItemEnable0", null));
            Assert.Equal(@"\Value2 of job \Value1", saved.GetString("Output0", null));
            Assert.Equal("JOB 3 OP 4", saved.GetString("Sample0", null));
            Assert.True(ui.Changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            // Only the plugin's display name is checked here.
            PluginAssert.Describes(m_Factory, "Secure HID");
        }
    }
}
