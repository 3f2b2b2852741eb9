/*
 * Drives the Secure Gerber plugin end to end against a local AgentProcess that serves tag=value
 * flag lines, and records every message the terminal reports. Settings builds one DeviceConfig
 * whose start and end texts the tests then expect back from WaitFor, in order. Each poll test
 * starts the terminal, waits for a message sequence, rewrites the agent's flags and waits for the
 * grown sequence. The remaining tests check reconfiguration through LoadSettings, a port with no
 * agent, flags that must be ignored, a failed CONFIGURE that is retried, the config control's
 * bind-and-save round trip and the factory description.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.GUI;
using TestSupport;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace SecureGerberComponent.Tests
{
    /// <summary>
    /// xUnit builds a fresh instance for each test, so every test gets its own recorder, and
    /// Dispose runs after each one.
    /// </summary>
    public class SecureGerberPluginTests : IDisposable
    {
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly TerminalRecorder m_Run = new TerminalRecorder(TerminalRecorder.Trimmed);

        /// <summary>Cycling, paused and E-stop flags and the program number, by the driver's tags.</summary>
        private static string[] Flags(string cycling, string paused, string emergencyStop, string program)
        {
            // Each entry is a tag=value line the agent serves; for example Flags("true", "true",
            // "false", "4711") reports cycling and paused, no E-stop, and program 4711.
            return new[] { "105:1=" + cycling, "100:2=" + paused, "400:3404=" + emergencyStop, "105:1:M=" + program };
        }

        private static DeviceConfig Settings(int port, bool enablePaused = true)
        {
            var config = new DeviceConfig { DeviceName = "Gerber test" };
            // The configuration wraps config and writes into it, so returning config carries every
            // value set below.
            var gerber = new SecureGerberConfiguration(config) { Address = "127.0.0.1", Port = (uint)port, Instance = "GERBER" };
            gerber.PollTimers.PollSpeed = 1;
            gerber.MachineStatus.EnableCycle = gerber.MachineStatus.EnableAlarm = true;
            gerber.MachineStatus.EnablePaused = enablePaused;
            gerber.MachineStatus.StartCycle = "cycle";
            // End texts finish with ';' because an end and a start seen in the same poll arrive
            // joined as one message, e.g. "cycle end;paused".
            gerber.MachineStatus.EndCycle = "cycle end;";
            gerber.MachineStatus.StartPaused = "paused";
            gerber.MachineStatus.EndPaused = "resumed;";
            gerber.MachineStatus.StartAlarm = "e-stop";
            gerber.MachineStatus.EndAlarm = "e-stop end;";
            gerber.Counters.EnableProgramNumber = true;
            // In this regular string "\\Value" is the two characters \Value, the placeholder that
            // the program number fills in, giving "program 4711".
            gerber.Counters.StartProgramNumber = "program \\Value";
            gerber.Counters.EndProgramNumber = "program end";
            gerber.ConnectionStatus.EnableNoResponse = true;
            gerber.ConnectionStatus.StartNoResponse = "no response";
            gerber.ConnectionStatus.EndNoResponse = "responding;";
            return config;
        }

        // The first poll waits 1 s after connecting and 5 s after configuring.
        private void WaitFor(params string[] messages)
        {
            // The whole recorded list must equal messages exactly, so any extra or reordered
            // message fails the wait after 20 s.
            m_Run.Until(() => m_Run.Messages.SequenceEqual(messages), 20000);
        }

        public void Dispose()
        {
            // A dropped Device that made the latest connection disconnects SecureWrap (shared) when finalized: let that happen before the next test.
            m_Run.Dispose();
            GC.Collect();
            GC.WaitForPendingFinalizers();
        }

        [Fact]
        public void PollReportsCyclingPausedEStopAndProgram()
        {
            using (var agent = new AgentProcess(Flags("true", "false", "false", "4711")))
            {
                m_Run.Start(m_Factory, Settings(agent.Port));
                // The first poll gives cycle start and program start as two separate messages.
                WaitFor("cycle", "program 4711");
                agent.Write(Flags("true", "true", "false", "4711"));
                // Paused turning on while cycling is still true ends the cycle and starts the
                // pause in one message.
                WaitFor("cycle", "program 4711", "cycle end;paused");
                agent.Write(Flags("true", "true", "true", "4711"));
                // E-stop wins over paused, so the pause ends as the alarm starts.
                WaitFor("cycle", "program 4711", "cycle end;paused", "resumed;e-stop");
                agent.Write(Flags("false", "false", "false", "4711"));
                // Clearing every flag ends only the alarm; no cycle or pause restarts.
                WaitFor("cycle", "program 4711", "cycle end;paused", "resumed;e-stop", "e-stop end;");
                agent.Write(Flags("false", "false", "false", ""));
                // An empty program number is what ends the program.
                WaitFor("cycle", "program 4711", "cycle end;paused", "resumed;e-stop", "e-stop end;", "program end");
                Assert.True(m_Run.Terminal.isResponding());
                // The agent appends to Output from its own thread, so the list is read under its
                // lock.
                lock (agent.Output) Assert.Contains(agent.Output, l => l.StartsWith("CONFIGURE DRVR=SQL Server SRVR=127.0.0.1 DBNM=LIGHTNING") && l.Contains("INSTANCE=GERBER"));
            }
        }

        [Fact]
        public void SettingsLoadedAgainConfigureTheNewInstance()
        {
            using (var agent = new AgentProcess(Flags("true", "false", "false", "")))
            {
                m_Run.Start(m_Factory, Settings(agent.Port));
                WaitFor("cycle");
                DeviceConfig settings = Settings(agent.Port);
                // The wrapper writes into settings, so only the instance differs from the running
                // configuration.
                new SecureGerberConfiguration(settings).Instance = "CUTTER2";
                Assert.True(m_Run.Terminal.LoadSettings(settings));
                // Success means the terminal sent a fresh CONFIGURE carrying the new instance
                // within 20 s.
                Assert.True(SpinWait.SpinUntil(() => { lock (agent.Output) return agent.Output.Any(l => l.StartsWith("CONFIGURE ") && l.Contains("INSTANCE=CUTTER2")); }, 20000));
            }
        }

        [Fact]
        public void NoAgentReportsNoResponse()
        {
            // Nothing listens on the free port, so every poll fails to connect.
            m_Run.Start(m_Factory, Settings(Ports.Free()));
            WaitFor("no response");
            Assert.False(m_Run.Terminal.isResponding());
        }

        [Fact]
        public void DisabledPausedAndStaleOrUnreadableFlagsDoNotCount()
        {
            // The E-stop value is marked stale, so it must not raise an alarm even though it reads
            // true.
            using (var agent = new AgentProcess(Flags("true", "true", "true|STALE", "")))
            {
                // With paused disabled, the true paused flag yields no message.
                m_Run.Start(m_Factory, Settings(agent.Port, enablePaused: false));
                WaitFor("cycle");
                // "yes" is not a readable true value, so cycling counts as false and the cycle
                // ends.
                agent.Write(Flags("yes", "false", "false", ""));
                WaitFor("cycle", "cycle end;");
            }
        }

        [Fact]
        public void FailedConfigureIsNotRespondingAndIsTriedAgain()
        {
            // The scripted reply makes the first CONFIGURE fail, before any flags are read.
            using (var agent = new AgentProcess(new[] { "CONFIGURE=CONFIGURE_FAIL no database" }.Concat(Flags("true", "false", "false", "")).ToArray()))
            {
                m_Run.Start(m_Factory, Settings(agent.Port));
                WaitFor("no response");
                Assert.False(m_Run.Terminal.isResponding());
                // Write replaces the script and drops the failing reply, so the next attempt
                // succeeds and the cycle shows.
                agent.Write(Flags("true", "false", "false", ""));
                WaitFor("no response", "responding;", "cycle");
                // At least the failed and the successful attempt reached the agent.
                Assert.True(agent.Count("CONFIGURE ") >= 2);
            }
        }

        [Fact]
        public void ConfigControlBindsEditsAndSaves()
        {
            // Port 8195 is only bound into the form; no connection is made.
            DeviceConfig settings = Settings(8195);
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, false));
                // The boxes are found by walking the control tree, so this test depends on the
                // control names and types.
                List<TextBox> boxes = Descendants(ui.Control).OfType<TextBox>().ToList();
                Assert.Equal("127.0.0.1", boxes.OfType<PingAddressBox>().Single().Text);
                Assert.Equal("GERBER", boxes.Single(b => b.Name == "InstanceTextBox").Text);

                // These edits go through the bound text boxes, which must update the configuration
                // and count as changes.
                boxes.OfType<PingAddressBox>().Single().Text = "localhost";
                boxes.Single(b => b.Name == "InstanceTextBox").Text = "CUTTER2";
                boxes.Single(b => b.Name == "PasswordTextBox").Text = "secret";
                Assert.True(ui.Config.IsSettingsValid());
            }
            // Saved is read after the form is disposed, so the values must already be in the
            // settings by then.
            var saved = new SecureGerberConfiguration(ui.Saved(settings));
            Assert.Equal("localhost", saved.Address);
            Assert.Equal("CUTTER2", saved.Instance);
            Assert.Equal("secret", saved.Password);
            Assert.True(ui.Changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            // Only the plugin's display name is checked here.
            PluginAssert.Describes(m_Factory, "Secure Gerber");
        }
    }
}
