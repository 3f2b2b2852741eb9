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

namespace SecureCincinnatiCM100Component.Tests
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

    public class SecureCincinnatiCM100PluginTests : IDisposable
    {
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly List<string> m_Messages = new List<string>();
        private ITerminal m_Terminal;

        private static DeviceConfig Settings(int port)
        {
            var config = new DeviceConfig { DeviceName = "CM100 test" };
            var cm100 = new SecureCincinnatiCM100Configuration(config) { Address = "127.0.0.1:" + port, DatabasePath = "CM100" };
            cm100.PollTimers.PollSpeed = 1;
            cm100.MachineStatus.EnableCycle = cm100.MachineStatus.EnableAlarm = true;
            cm100.MachineStatus.StartCycle = "cycle";
            cm100.MachineStatus.EndCycle = "cycle end;";
            cm100.MachineStatus.StartAlarm = "alarm \\Value";
            cm100.ConnectionStatus.EnableNoResponse = cm100.ConnectionStatus.EnableErrorResponse = true;
            cm100.ConnectionStatus.StartNoResponse = "no response";
            cm100.ConnectionStatus.EndNoResponse = "responding;";
            cm100.ConnectionStatus.StartErrorResponse = "error response";
            return config;
        }

        private void Start(int port)
        {
            m_Terminal = m_Factory.GetTerminal();
            m_Terminal.MessageReceived += (s, e) => { if (e.Message.Length > 0) lock (m_Messages) m_Messages.Add(e.Message); };
            Assert.True(m_Terminal.LoadSettings(Settings(port)));
            Assert.True(m_Terminal.Connect());
        }

        private void WaitFor(params string[] messages)
        {
            Assert.True(SpinWait.SpinUntil(() => { lock (m_Messages) return m_Messages.SequenceEqual(messages); }, 8000),
                "messages: " + string.Join(" | ", m_Messages));
        }

        public void Dispose()
        {
            if (m_Terminal != null)
            {
                m_Terminal.Disconnect();
            }
        }

        [Fact]
        public void PollReportsCycleIdleAndAlarmFromTheStatusCode()
        {
            using (var agent = new Agent("STATUS=1900", "ALARM="))
            {
                Start(agent.Port);
                WaitFor("cycle");
                agent.Write("STATUS=1902", "ALARM=");
                WaitFor("cycle", "cycle end;");
                agent.Write("STATUS=2105", "ALARM=Spindle overload");
                WaitFor("cycle", "cycle end;", "alarm Spindle overload");
                Assert.True(m_Terminal.isResponding());
                lock (agent.Output) Assert.Contains("CONFIGURE DBNM=CM100 -> CONFIGURE_OK", agent.Output);
            }
        }

        [Fact]
        public void NoAgentReportsNoResponse()
        {
            Start(Agent.FreePort());
            WaitFor("no response");
            Assert.False(m_Terminal.isResponding());
        }

        [Fact]
        public void UnconfiguredAgentIsConfiguredAgainAndStaleOrUnreadableCodesAreHandled()
        {
            using (var agent = new Agent("CONFIGURE=CONFIGURE_FAIL no database", "STATUS=1900|STALE", "ALARM="))
            {
                Start(agent.Port);
                WaitFor("no response");
                agent.Write("STATUS=1900|STALE", "ALARM=");
                WaitFor("no response", "responding;");
                Thread.Sleep(2500);
                agent.Write("STATUS=E-STOP", "ALARM=Emergency stop");
                WaitFor("no response", "responding;", "error response");
                lock (agent.Output) Assert.Equal(2, agent.Output.Count(l => l.StartsWith("CONFIGURE DBNM=CM100")));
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
                Assert.Equal("127.0.0.1:8195", boxes.OfType<PingAddressBox>().Single().Text);

                boxes.OfType<PingAddressBox>().Single().Text = "localhost:8196";
                boxes.Single(b => b.Name == "DatabasePathTextBox").Text = "CM100B";
                Assert.True(configControl.IsSettingsValid());
            }
            string path = Path.GetTempFileName();
            configControl.FinalConfiguration(settings).Save(path);
            DeviceConfig saved = DeviceConfig.Load(path);
            File.Delete(path);
            Assert.Equal("localhost:8196", saved.GetString("Address", null));
            Assert.Equal("CM100B", saved.GetString("DatabasePath", null));
            Assert.True(changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            PluginInformation info = m_Factory.GetProtocolInformation();
            Assert.Equal("Secure Cincinnati CM100", info.Name);
            Assert.Equal(64, info.Icon.Width);
        }

        private static IEnumerable<Control> Descendants(Control control)
        {
            return control.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c)));
        }
    }
}
