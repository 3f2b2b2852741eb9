/*
 * Covers the Secure Siemens plugin at two levels. Most tests run a full terminal through the
 * recorder against an AgentProcess answering the Siemens variable paths built by Machine. One test
 * drives the Device class directly to check how machine state is derived. Settings turns on
 * status, counter, feed, spindle, tag, threshold and program-override outputs with recognisable
 * texts, and Start launches a terminal and pins it in s_KeepAlive. Agents are rewritten mid-test
 * with Write to change the machine's values, and each wait compares the whole message list in
 * order. The last test edits the configuration control and checks what it saves.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using Predator.GUI;
using SecureSiemensComponent.SecureSiemensDevice;
using TestSupport;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace SecureSiemensComponent.Tests
{
    public class SecureSiemensPluginTests : IDisposable
    {
        // The last Device's finalizer disconnects the one static agent link: no device may be collected during the run.
        private static readonly List<object> s_KeepAlive = new List<object>();
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly TerminalRecorder m_Run = new TerminalRecorder(TerminalRecorder.Trimmed);

        /// <summary>The machine cutting: program PART_42, 42 parts, tool 7, axis at 120.5, overrides 100/90, feed 500, 1200 rpm at 35 %.</summary>
        private static string[] Machine(string alarms = "0", string program = "2", string feedStop = "0", string opMode = "2",
            string name = "_N_PART_42_MPF", string position = "120.5", string feed = "500")
        {
            // Each entry is path=value; the optional arguments let a test change alarms, program
            // status, feed stop, operation mode, program name, axis position or feed while the
            // rest keep the cutting values.
            return new[]
            {
                "/Nck/State/numAlarms=" + alarms, "/Channel/State/acProg[1]=" + program,
                "/Channel/ProgramModification/FeedStopActive=" + feedStop, "/Bag/State/opMode=" + opMode,
                "/Channel/ProgramInfo/progName=" + name, "/Channel/State/actParts=42", "/Channel/State/actTNumber=7",
                "/Nck/MachineAxis/actToolBasePos=" + position, "/Nck/MachineAxis/feedRateOvr=100", "/Nck/Spindle/speedOvr[1]=90",
                "/Nck/MachineAxis/cmdFeedRate[1]=" + feed, "/Nck/Spindle/actSpeed=1200", "/Nck/Spindle/driveLoad[1]=35",
            };
        }

        /// <summary>
        /// Every output has its own text to recognise it by. End texts carry a trailing ';', and in
        /// the expected lists an end text is directly followed by a start text in one message, as
        /// in "cycle end;override".
        /// </summary>
        private static DeviceConfig Settings(int port)
        {
            var config = new DeviceConfig { DeviceName = "Siemens test" };
            var siemens = new SecureSiemensConfiguration(config) { Address = "127.0.0.1", Port = (uint)port };
            siemens.PollTimers.PollSpeed = 1;
            siemens.ConnectionStatus.EnableNoResponse = true;
            siemens.ConnectionStatus.StartNoResponse = "no response";
            siemens.ConnectionStatus.EndNoResponse = "responding;";
            siemens.MachineStatus.EnableCycle = siemens.MachineStatus.EnableOverride = siemens.MachineStatus.EnableFeedHold = true;
            siemens.MachineStatus.StartCycle = "cycle";
            siemens.MachineStatus.EndCycle = "cycle end;";
            siemens.MachineStatus.StartOverride = "override";
            siemens.Counters.EnableProgramName = siemens.Counters.EnablePartCount = true;
            siemens.Counters.StartProgramName = "program \\Value";
            siemens.Counters.PartCount = "parts \\Value";
            var feeds = siemens.SpindleFeedRapid;
            feeds.FeedRateEnable = feeds.SpindleEnable = feeds.SpindleLoadEnable = feeds.FeedRateOverrideEnable = feeds.SpindleOverrideEnable = true;
            feeds.FeedRateOutput = "feed \\Value";
            feeds.SpindleOutput = "spindle \\Value";
            feeds.SpindleLoadOutput = "load \\Value";
            feeds.StartFeedRateOverride = "feed override \\Value";
            feeds.StartSpindleOverride = "spindle override \\Value";
            // Tag slots 0 and 10 both read the tool number; slot 10 is beyond the first ten, so it
            // only reports with enterprise.
            foreach (uint i in new uint[] { 0, 10 })
            {
                siemens.Tags[i].Enabled = true;
                siemens.Tags[i].Tag = "/Channel/State/actTNumber";
                siemens.Tags[i].Start = "tool" + i + " \\Value";
            }
            siemens.ThresholdTags[0].Enabled = true;
            siemens.ThresholdTags[0].Tag = "/Nck/MachineAxis/actToolBasePos";
            siemens.ThresholdTags[0].Output = "position \\Value";
            // Taken as a percentage, 5 % of 120.5 is about 6.0, so the later move to 200 is
            // reported.
            siemens.ThresholdTags[0].ThresholdDelta = 5;
            // Matches the program name as reported: the agent's "_N_WARMUP_MPF" becomes
            // "WARMUP.MPF", just as "_N_PART_42_MPF" is reported as "program PART.42.MPF".
            siemens.ProgramOverride.Entries[0].Enabled = true;
            siemens.ProgramOverride.Entries[0].Name = "WARMUP.MPF";
            siemens.ProgramOverride.Entries[0].Start = "warm-up \\Value";
            siemens.ProgramOverride.Entries[0].End = "warm-up end;";
            return config;
        }

        private void Start(int port, bool enterprise)
        {
            // m_Run.Start returns the recorder, whose terminal is added to s_KeepAlive so it stays
            // reachable for the rest of the run.
            s_KeepAlive.Add(m_Run.Start(m_Factory, Settings(port), enterprise).Terminal);
        }

        private void WaitFor(params string[] messages)
        {
            // 40 s allowed here; the whole list must match in order.
            m_Run.Until(() => m_Run.Messages.SequenceEqual(messages), 40000);
        }

        public void Dispose()
        {
            m_Run.Dispose();
        }

        [Fact]
        public void PollReportsStateProgramCountsCuttingValuesTagsThresholdAndProgramOverride()
        {
            using (var agent = new AgentProcess(Machine()))
            {
                Start(agent.Port, true);
                // Order: machine state, counters, tags, threshold, overrides, then feed, spindle
                // and load.
                string[] cutting =
                {
                    "cycle", "program PART.42.MPF", "parts 42", "tool0 7", "tool10 7", "position 120.5",
                    "feed override 100", "spindle override 90", "feed 500", "spindle 1200", "load 35",
                };
                WaitFor(cutting);
                // The override program runs: feed and spindle are no longer read, the threshold moved past its 5 %.
                agent.Write(Machine(name: "_N_WARMUP_MPF", position: "200", feed: "800"));
                WaitFor(cutting.Concat(new[] { "warm-up WARMUP.MPF", "cycle end;override", "program WARMUP.MPF", "position 200" }).ToArray());
                // Leaving it ends the override on the next poll, before the state change.
                agent.Write(Machine());
                // Ending the override gives "warm-up end;", then the cutting messages again,
                // except the part count and tool messages.
                WaitFor(cutting.Concat(new[] { "warm-up WARMUP.MPF", "cycle end;override", "program WARMUP.MPF", "position 200", "warm-up end;" })
                    .Concat(cutting.Except(new[] { "parts 42", "tool0 7", "tool10 7" })).ToArray());
                Assert.True(m_Run.Terminal.isResponding());
            }
        }

        [Fact]
        public void SettingsLoadedAgainConfigureTheNewTag()
        {
            using (var agent = new AgentProcess(Machine()))
            {
                // Without enterprise only tag slot 0 of the two is read, so its message is what
                // the wait looks for.
                Start(agent.Port, false);
                m_Run.WaitFor("tool0 7", 40000);
                DeviceConfig settings = Settings(agent.Port);
                // Only slot 0's tag differs in the reloaded settings.
                new SecureSiemensConfiguration(settings).Tags[0].Tag = "/Channel/State/actParts";
                Assert.True(m_Run.Terminal.LoadSettings(settings));
                // Scans under the agent's output lock for any configure line naming the new slot 0
                // tag.
                Assert.True(SpinWait.SpinUntil(() => { lock (agent.Output) return agent.Output.Any(l => l.StartsWith("CONFIGURE ") && l.Contains(" Tag0=/Channel/State/actParts")); }, 40000));
            }
        }

        [Fact]
        public void NoAgentReportsNoResponseAndAnAgentWithoutConfigurationIsConfiguredAgainWithoutEnterpriseTags()
        {
            // Starts on a free port with no agent; an agent is started on the same port later.
            int port = Ports.Free();
            Start(port, false);
            // The enterprise-only threshold slot 0 and tag slot 10 are reported as errors right
            // after Start returns, before any wait.
            Assert.Contains(m_Run.Errors, e => e.Contains("Threshold Tag: '0'"));
            Assert.Contains(m_Run.Errors, e => e.Contains("Tag: '10'"));
            WaitFor("no response");
            Assert.False(m_Run.Terminal.isResponding());
            // A fresh agent on that port has not been configured, which the terminal learns from
            // its probe.
            using (var agent = new AgentProcess(port, Machine()))
            {
                // No tool10 or position messages, as both are enterprise-only.
                WaitFor("no response", "responding;", "cycle", "program PART.42.MPF", "parts 42", "tool0 7",
                    "feed override 100", "spindle override 90", "feed 500", "spindle 1200", "load 35");
                lock (agent.Output)
                {
                    Assert.Contains(agent.Output, l => l.StartsWith("PROBE -> NOT_CONFIGURED"));
                    // Exactly one configure line, sent after the probe answered NOT_CONFIGURED,
                    // and it leaves the enterprise slots out.
                    string configure = agent.Output.Single(l => l.StartsWith("CONFIGURE"));
                    Assert.Contains(" Tag0=/Channel/State/actTNumber", configure);
                    Assert.DoesNotContain("Tag10=", configure);
                    Assert.DoesNotContain("Threshold0=", configure);
                }
            }
        }

        [Fact]
        public void MachineStateFollowsAlarmModeFeedHoldAndProgramStatusInThatOrder()
        {
            using (var agent = new AgentProcess(Machine()))
            {
                // Used without the plugin: connect, select channel 1, request feed hold and
                // operation mode, then configure and probe before reading state.
                var device = new Device("127.0.0.1", (uint)agent.Port);
                s_KeepAlive.Add(device);
                Assert.True(device.Connect().IsSuccess);
                device.SetChannel(1);
                device.SetFeedHoldRequest();
                device.SetOperationRequest();
                Assert.True(device.Configure());
                Assert.True(device.Probe());
                // Each case rewrites the agent and names the state it must give, and together they
                // show the precedence. The first case sets alarms, manual mode and feed stop at
                // once and gets Alarm. "none" as the alarm count gives no alarm, so manual mode
                // wins. Then come setup mode, feed stop (Paused), program status 2 (Processing), 1
                // or 3 (Idle), and 4 with mode 3 (Offline).
                var cases = new[]
                {
                    Tuple.Create(Machine(alarms: "2", feedStop: "1", opMode: "1"), MachineState.Alarm),
                    Tuple.Create(Machine(alarms: "none", opMode: "1", feedStop: "1"), MachineState.Manual),
                    Tuple.Create(Machine(opMode: "0", feedStop: "1"), MachineState.Setup),
                    Tuple.Create(Machine(feedStop: "1"), MachineState.Paused),
                    Tuple.Create(Machine(), MachineState.Processing),
                    Tuple.Create(Machine(program: "1"), MachineState.Idle),
                    Tuple.Create(Machine(program: "3"), MachineState.Idle),
                    Tuple.Create(Machine(program: "4", opMode: "3"), MachineState.Offline),
                };
                foreach (var c in cases)
                {
                    agent.Write(c.Item1);
                    var status = device.GetMachineStatus();
                    // The failure message becomes the assertion text if the read fails.
                    Assert.True(status.isSuccess, status.FailureMessage);
                    Assert.Equal(c.Item2, status.Result.Item1);
                }
                // A stale or unreadable value fails the read rather than giving a state.
                agent.Write(Machine(program: "2|STALE"));
                Assert.Equal("Program status request failure.", device.GetMachineStatus().FailureMessage);
                agent.Write(Machine(opMode: "AUTO"));
                Assert.Equal("Operation mode failure.", device.GetMachineStatus().FailureMessage);
                device.Disconnect();
            }
        }

        [Fact]
        public void ConfigControlBindsEditsAndSavesAndShowsEnterprisePagesOnlyWithEnterprise()
        {
            DeviceConfig settings = Settings(8195);
            // The factory's description is checked here too, under the name "Secure Siemens".
            PluginAssert.Describes(m_Factory, "Secure Siemens");
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                var tabs = Descendants(ui.Control).OfType<TabControl>().Single();
                Assert.True(ui.Config.LoadConfiguration(settings, false));
                // Five pages without enterprise, fifteen with.
                Assert.Equal(5, tabs.TabPages.Count);
                Assert.True(ui.Config.LoadConfiguration(settings, true));
                Assert.Equal(15, tabs.TabPages.Count);

                PingAddressBox address = Descendants(ui.Control).OfType<PingAddressBox>().Single();
                Assert.Equal("127.0.0.1", address.Text);
                address.Text = "127.0.0.2";
                // The spindle head side is set through its numeric box and saved as the string
                // "2".
                Descendants(ui.Control).OfType<NumericUpDown>().Single(n => n.Name == "SpindleHeadSideNumericUpDown").Value = 2;
                Control tags = Descendants(ui.Control).Single(c => c.Name == "Tag1To10Control");
                // The tag control's parent is its tab page, selected before its first text box,
                // slot 0, is edited.
                tabs.SelectedTab = (TabPage)tags.Parent;
                Descendants(tags).OfType<TextBox>().First().Text = "/Channel/State/actParts";
                Assert.True(ui.Config.IsSettingsValid());
            }
            // The saved settings keep all three edits under Address, SpindleHeadSide and Tag0.
            DeviceConfig saved = ui.Saved(settings);
            Assert.Equal("127.0.0.2", saved.GetString("Address", null));
            Assert.Equal("2", saved.GetString("SpindleHeadSide", null));
            Assert.Equal("/Channel/State/actParts", saved.GetString("Tag0", null));
            Assert.True(ui.Changes > 0);
        }
    }
}
