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

namespace SecureOPCComponent.Tests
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

        public int Count(string start)
        {
            lock (Output) return Output.Count(l => l.StartsWith(start));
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

    /// <summary>The first poll waits 8 s (3 s after connecting, 5 s after configuring), later ones 3 s.</summary>
    public class SecureOPCPluginTests : IDisposable
    {
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly List<string> m_Messages = new List<string>();
        private readonly List<string> m_Errors = new List<string>();
        private ITerminal m_Terminal;

        private static DeviceConfig Settings(int port, string threshold, params string[] tags)
        {
            var config = new DeviceConfig { DeviceName = "Secure OPC test" };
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

        private void Start(DeviceConfig settings, bool enterprise)
        {
            m_Terminal = m_Factory.GetTerminal();
            m_Terminal.Enterprise = enterprise;
            m_Terminal.MessageReceived += (s, e) => { if (e.Message.Trim().Length > 0) lock (m_Messages) m_Messages.Add(e.Message.Trim()); };
            m_Terminal.LogError += (s, e) => { lock (m_Errors) m_Errors.Add(e.Message); };
            Assert.True(m_Terminal.LoadSettings(settings));
            Assert.True(m_Terminal.Connect());
        }

        private static void WaitUntil(Func<bool> condition, string what)
        {
            Assert.True(SpinWait.SpinUntil(condition, 20000), what);
        }

        private void WaitFor(params string[] messages)
        {
            WaitUntil(() => { lock (m_Messages) return m_Messages.SequenceEqual(messages); }, "messages: " + string.Join(" | ", m_Messages));
        }

        public void Dispose()
        {
            if (m_Terminal != null)
            {
                m_Terminal.Disconnect();
            }
        }

        [Fact]
        public void PollReadsTheTagsAndTheThresholdThroughTheAgent()
        {
            using (var agent = new Agent("PROBE=PROBE_OK", "Machine.State=Running", "Machine.PartCount=42", "Spindle.Speed=1200.5"))
            {
                Start(Settings(agent.Port, "Spindle.Speed", "Machine.State", "Machine.PartCount"), true);
                WaitFor("Machine.State Running", "Machine.PartCount 42", "threshold 1200.5");
                Assert.True(m_Terminal.isResponding());
                Assert.Equal(1, agent.Count("CONFIGURE OPCS=Test.OPCServer.1 Tag 0=Machine.State Tag 1=Machine.PartCount Threshold Tag 0=Spindle.Speed -> CONFIGURE_OK"));
                Assert.Empty(m_Errors);
            }
        }

        [Fact]
        public void NoAgentReportsNoResponse()
        {
            Start(Settings(Agent.FreePort(), null, "Machine.State"), true);
            WaitFor("no response");
            Assert.False(m_Terminal.isResponding());
        }

        [Fact]
        public void WithoutEnterpriseOnlyTheFirstTenTagsAreReadAndTheRestIsLogged()
        {
            using (var agent = new Agent("Machine.State=Running", "Machine.PartCount=42", "Spindle.Speed=1200.5"))
            {
                string[] tags = Enumerable.Repeat("Machine.State", 10).Concat(new[] { "Machine.PartCount" }).ToArray();
                Start(Settings(agent.Port, "Spindle.Speed", tags), false);
                WaitFor(Enumerable.Repeat("Machine.State Running", 10).ToArray());
                Assert.Equal(new[] { "Enterprise feature enabled on non-enterprise install: Tag: '10' - Machine.PartCount",
                                     "Enterprise feature enabled on non-enterprise install: Threshold Tag: '0' - Spindle.Speed" }, m_Errors);
                Assert.Equal(1, agent.Count("CONFIGURE OPCS=Test.OPCServer.1 Tag 0=Machine.State"));
                lock (agent.Output) Assert.DoesNotContain(agent.Output, l => l.Contains("Tag 10") || l.Contains("Threshold Tag"));
            }
        }

        [Fact]
        public void AnUnconfiguredAgentOrAStaleValueSendsTheConfigurationAgainAndAFailedProbeDoesNot()
        {
            using (var agent = new Agent("CONFIGURE=CONFIGURE_FAIL no OPC server", "Machine.State=Running", "Machine.Mode=Auto"))
            {
                Start(Settings(agent.Port, "Machine.Mode", "Machine.State", "No.Such.Tag"), true);
                WaitFor("no response");
                agent.Write("Machine.State=Running|STALE", "Machine.Mode=Auto");
                WaitFor("no response", "responding", "Machine.State Running");
                WaitUntil(() => { lock (m_Errors) return m_Errors.Count == 2; }, "errors: " + string.Join(" | ", m_Errors));
                Assert.Equal("Read error: failure reading from 'Test.OPCServer.1' with tag: 'No.Such.Tag", m_Errors[0]);
                Assert.Contains("Tag Machine.Mode has a value of 'Auto' which is not a number.", m_Errors[1]);

                agent.Write("PROBE=PROBE_FAIL", "Machine.State=Running");
                WaitFor("no response", "responding", "Machine.State Running", "no response");
                WaitUntil(() => agent.Count("PROBE -> PROBE_FAIL") == 2, "a second failed probe");
                Assert.Equal(3, agent.Count("CONFIGURE OPCS=Test.OPCServer.1"));
                Assert.False(m_Terminal.isResponding());
            }
        }

        [Fact]
        public void ConfigControlBindsEditsAndSavesAndShowsEnterpriseTabs()
        {
            DeviceConfig settings = Settings(8195, null, "Machine.State");
            IConfigControl configControl = m_Factory.GetConfigControl();
            int changes = 0;
            configControl.SettingsChanged += (s, e) => changes++;
            using (var form = new Form())
            {
                form.Controls.Add((Control)configControl);
                form.Show();
                Assert.True(configControl.LoadConfiguration(settings, false));
                TabControl tabs = Descendants((Control)configControl).OfType<TabControl>().Single();
                Assert.Equal(new[] { "Connection", "Tag 1 - 10" }, tabs.TabPages.Cast<TabPage>().Select(p => p.Text));
                Assert.True(Descendants((Control)configControl).OfType<ConnectionMachineStatusControl>().Single().Height > 100);
                List<TextBox> boxes = Descendants((Control)configControl).OfType<TextBox>().ToList();
                Assert.Equal("127.0.0.1:8195", boxes.OfType<PingAddressBox>().Single().Text);
                Assert.Equal(0, changes);

                boxes.OfType<PingAddressBox>().Single().Text = "localhost:8196";
                boxes.Single(b => b.Name == "OPCServerNameTextBox").Text = "Other.OPCServer.2";
                Assert.True(configControl.IsSettingsValid());
                Assert.True(configControl.LoadConfiguration(settings, true));
                Assert.Equal(11, tabs.TabPages.Count);
            }
            string path = Path.GetTempFileName();
            configControl.FinalConfiguration(settings).Save(path);
            DeviceConfig saved = DeviceConfig.Load(path);
            File.Delete(path);
            Assert.Equal("localhost:8196", saved.GetString("MachineIP", null));
            Assert.Equal("Other.OPCServer.2", saved.GetString("OPCServerName", null));
            Assert.Equal("Machine.State", saved.GetString("Tag0", null));
            Assert.True(changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            PluginInformation info = m_Factory.GetProtocolInformation();
            Assert.Equal("Secure OPC", info.Name);
            Assert.Equal(64, info.Icon.Width);
        }

        private static IEnumerable<Control> Descendants(Control control)
        {
            return control.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c)));
        }
    }
}
