using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;
using Xunit;

namespace SecureGerberComponent.Tests
{
    /// <summary>The shop-floor agent stand-in on a free loopback port, answering from a data file the test writes.</summary>
    public sealed class Agent : IDisposable
    {
        public readonly int Port = FreePort();
        public readonly List<string> Output = new List<string>();
        private readonly string m_DataFile = Path.GetTempFileName();
        private readonly Process m_Process;

        public Agent(params string[] data)
        {
            Write(data);
            var start = new ProcessStartInfo("mono", "\"" + typeof(ShopFloorAgent.Program).Assembly.Location + "\" --port " + Port + " --data \"" + m_DataFile + "\"")
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
            };
            m_Process = Process.Start(start);
            m_Process.OutputDataReceived += (s, e) => { if (e.Data != null) lock (Output) Output.Add(e.Data); };
            m_Process.BeginOutputReadLine();
            Assert.True(SpinWait.SpinUntil(() => { lock (Output) return Output.Count > 0; }, 10000), "the agent did not start");
        }

        /// <summary>Cycling, paused and E-stop flags and the program number, by the driver's tags.</summary>
        public static string[] Flags(string cycling, string paused, string emergencyStop, string program)
        {
            return new[] { "105:1=" + cycling, "100:2=" + paused, "400:3404=" + emergencyStop, "105:1:M=" + program };
        }

        public void Write(params string[] data)
        {
            File.WriteAllLines(m_DataFile, data);
        }

        public static int FreePort()
        {
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        public void Dispose()
        {
            m_Process.Kill();
            m_Process.WaitForExit();
            File.Delete(m_DataFile);
        }
    }

    public class SecureGerberPluginTests : IDisposable
    {
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly List<string> m_Messages = new List<string>();
        private ITerminal m_Terminal;

        private static DeviceConfig Settings(int port, bool enablePaused = true)
        {
            var config = new DeviceConfig { DeviceName = "Gerber test" };
            var gerber = new SecureGerberConfiguration(config) { Address = "127.0.0.1", Port = (uint)port, Instance = "GERBER" };
            gerber.PollTimers.PollSpeed = 1;
            gerber.MachineStatus.EnableCycle = gerber.MachineStatus.EnableAlarm = true;
            gerber.MachineStatus.EnablePaused = enablePaused;
            gerber.MachineStatus.StartCycle = "cycle";
            gerber.MachineStatus.EndCycle = "cycle end;";
            gerber.MachineStatus.StartPaused = "paused";
            gerber.MachineStatus.EndPaused = "resumed;";
            gerber.MachineStatus.StartAlarm = "e-stop";
            gerber.MachineStatus.EndAlarm = "e-stop end;";
            gerber.Counters.EnableProgramNumber = true;
            gerber.Counters.StartProgramNumber = "program \\Value";
            gerber.Counters.EndProgramNumber = "program end";
            gerber.ConnectionStatus.EnableNoResponse = true;
            gerber.ConnectionStatus.StartNoResponse = "no response";
            gerber.ConnectionStatus.EndNoResponse = "responding;";
            return config;
        }

        private void Start(DeviceConfig settings)
        {
            m_Terminal = m_Factory.GetTerminal();
            m_Terminal.MessageReceived += (s, e) => { if (e.Message.Length > 0) lock (m_Messages) m_Messages.Add(e.Message); };
            Assert.True(m_Terminal.LoadSettings(settings));
            Assert.True(m_Terminal.Connect());
        }

        // The first poll waits 1 s after connecting and 5 s after configuring.
        private void WaitFor(params string[] messages)
        {
            Assert.True(SpinWait.SpinUntil(() => { lock (m_Messages) return m_Messages.SequenceEqual(messages); }, 20000),
                "messages: " + string.Join(" | ", m_Messages));
        }

        public void Dispose()
        {
            if (m_Terminal != null)
            {
                m_Terminal.Disconnect();
            }
            // A dropped Device disconnects SecureWrap (shared) when finalized: let that happen before the next test.
            m_Terminal = null;
            GC.Collect();
            GC.WaitForPendingFinalizers();
        }

        [Fact]
        public void PollReportsCyclingPausedEStopAndProgram()
        {
            using (var agent = new Agent(Agent.Flags("true", "false", "false", "4711")))
            {
                Start(Settings(agent.Port));
                WaitFor("cycle", "program 4711");
                agent.Write(Agent.Flags("true", "true", "false", "4711"));
                WaitFor("cycle", "program 4711", "cycle end;paused");
                agent.Write(Agent.Flags("true", "true", "true", "4711"));
                WaitFor("cycle", "program 4711", "cycle end;paused", "resumed;e-stop");
                agent.Write(Agent.Flags("false", "false", "false", ""));
                WaitFor("cycle", "program 4711", "cycle end;paused", "resumed;e-stop", "e-stop end;", "program end");
                Assert.True(m_Terminal.isResponding());
                lock (agent.Output) Assert.Contains(agent.Output, l => l.StartsWith("CONFIGURE DRVR=SQL Server SRVR=127.0.0.1 DBNM=LIGHTNING") && l.Contains("INSTANCE=GERBER"));
            }
        }

        [Fact]
        public void NoAgentReportsNoResponse()
        {
            Start(Settings(Agent.FreePort()));
            WaitFor("no response");
            Assert.False(m_Terminal.isResponding());
        }

        [Fact]
        public void DisabledPausedAndStaleOrUnreadableFlagsDoNotCount()
        {
            using (var agent = new Agent(Agent.Flags("true", "true", "true|STALE", "")))
            {
                Start(Settings(agent.Port, enablePaused: false));
                WaitFor("cycle");
                agent.Write(Agent.Flags("yes", "false", "false", ""));
                WaitFor("cycle", "cycle end;");
            }
        }

        [Fact]
        public void FailedConfigureIsNotRespondingAndIsTriedAgain()
        {
            using (var agent = new Agent(new[] { "CONFIGURE=CONFIGURE_FAIL no database" }.Concat(Agent.Flags("true", "false", "false", "")).ToArray()))
            {
                Start(Settings(agent.Port));
                WaitFor("no response");
                Assert.False(m_Terminal.isResponding());
                agent.Write(Agent.Flags("true", "false", "false", ""));
                WaitFor("no response", "responding;", "cycle");
                lock (agent.Output) Assert.True(agent.Output.Count(l => l.StartsWith("CONFIGURE ")) >= 2);
            }
        }

        [Fact]
        public void ConfigControlBindsEditsAndSaves()
        {
            DeviceConfig settings = Settings(8195);
            IConfigControl configControl = m_Factory.GetConfigControl();
            int changes = 0;
            configControl.SettingsChanged += (s, e) => changes++;
            using (var form = new Form())
            {
                form.Controls.Add((Control)configControl);
                form.Show();
                Assert.True(configControl.LoadConfiguration(settings, false));
                List<TextBox> boxes = Descendants((Control)configControl).OfType<TextBox>().ToList();
                Assert.Equal("127.0.0.1", boxes.OfType<PingAddressBox>().Single().Text);
                Assert.Equal("GERBER", boxes.Single(b => b.Name == "InstanceTextBox").Text);

                boxes.OfType<PingAddressBox>().Single().Text = "localhost";
                boxes.Single(b => b.Name == "InstanceTextBox").Text = "CUTTER2";
                boxes.Single(b => b.Name == "PasswordTextBox").Text = "secret";
                Assert.True(configControl.IsSettingsValid());
            }
            string path = Path.GetTempFileName();
            configControl.FinalConfiguration(settings).Save(path);
            var saved = new SecureGerberConfiguration(DeviceConfig.Load(path));
            File.Delete(path);
            Assert.Equal("localhost", saved.Address);
            Assert.Equal("CUTTER2", saved.Instance);
            Assert.Equal("secret", saved.Password);
            Assert.True(changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            PluginInformation info = m_Factory.GetProtocolInformation();
            Assert.Equal("Secure Gerber", info.Name);
            Assert.Equal(64, info.Icon.Width);
        }

        private static IEnumerable<Control> Descendants(Control control)
        {
            return control.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c)));
        }
    }
}
