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
using SecureHIDComponent.Configuration;
using Xunit;

namespace SecureHIDComponent.Tests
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

        public void Append(params string[] data)
        {
            File.AppendAllLines(m_DataFile, data);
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

    public class SecureHIDPluginTests : IDisposable
    {
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly List<string> m_Messages = new List<string>();
        private readonly List<string> m_Errors = new List<string>();
        private ITerminal m_Terminal;

        /// <summary>Settings polling the agent every second with two patterns (entries 0 and 1).</summary>
        private static DeviceConfig Settings(int port)
        {
            var config = new DeviceConfig { DeviceName = "HID test" };
            var hid = new HIDConfig(ref config) { Address = "127.0.0.1:" + port, HIDWindowUseHotKey = false, HIDWindowTitle = "Operator Input" };
            hid.PollTimers.PollSpeed = 1;
            hid.ConnectionStatus.EnableNoResponse = true;
            hid.ConnectionStatus.StartNoResponse = "no response";
            hid.ConnectionStatus.EndNoResponse = "responding;";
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

        private void Start(DeviceConfig settings, bool enterprise = false)
        {
            m_Terminal = m_Factory.GetTerminal();
            m_Terminal.Enterprise = enterprise;
            m_Terminal.MessageReceived += (s, e) => { lock (m_Messages) m_Messages.Add(e.Message); };
            m_Terminal.LogError += (s, e) => { lock (m_Errors) m_Errors.Add(e.Message); };
            Assert.True(m_Terminal.LoadSettings(settings));
            Assert.True(m_Terminal.Connect());
        }

        /// <summary>Waits (8 s at most) until the messages begin with <paramref name="messages"/>.</summary>
        private void WaitFor(params string[] messages)
        {
            Assert.True(SpinWait.SpinUntil(() => { lock (m_Messages) return m_Messages.Take(messages.Length).SequenceEqual(messages); }, 8000),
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
        public void PollTurnsEachAgentLineIntoMessagesByEveryEnabledPattern()
        {
            using (var agent = new Agent("PROBE=PROBE_OK", "LINE=JOB 4711 OP 20", "LINE=SCRAP 2"))
            {
                Start(Settings(agent.Port));
                WaitFor("Job 4711 op 20", "Operation 20");
                agent.Append("LINE=REWORK OP 30");
                WaitFor("Job 4711 op 20", "Operation 20", "Operation 30");
                Thread.Sleep(1500);
                lock (m_Messages) Assert.Equal(3, m_Messages.Count);
                Assert.True(m_Terminal.isResponding());
                lock (agent.Output) Assert.Equal("CONFIGURE WNDT=Operator Input DKEY=WIN+S -> CONFIGURE_OK", agent.Output[1]);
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
        public void ConfigurationSendsHotKeysByDefaultAndOnlyEnabledFolders()
        {
            DeviceConfig settings = Settings(0);
            var hid = new HIDConfig(ref settings) { HIDWindowUseHotKey = true, HIDHotKey = " ", DNCWindowUseHotKey = false, DNCWindowTitle = "DNC" };
            hid.WatchFolderEnable = true;
            hid.WatchFolder = "/tmp/watch";
            hid.SelectFolder = "/tmp/select";
            using (var agent = new Agent("PROBE=PROBE_OK"))
            {
                hid.Address = "127.0.0.1:" + agent.Port;
                Start(settings);
                Assert.True(SpinWait.SpinUntil(() => { lock (agent.Output) return agent.Output.Count > 2; }, 8000));
                lock (agent.Output) Assert.Equal("CONFIGURE PKEY=WIN+H DWNDT=DNC WFLDR=/tmp/watch -> CONFIGURE_OK", agent.Output[1]);
            }
        }

        [Fact]
        public void UnconfiguredAgentIsConfiguredAgainAndAFailedProbeIsNoResponse()
        {
            using (var agent = new Agent("CONFIGURE=CONFIGURE_FAIL no window", "LINE=JOB 1 OP 2"))
            {
                Start(Settings(agent.Port));
                WaitFor("no response");
                agent.Write("LINE=JOB 1 OP 2");
                WaitFor("no response", "responding;", "Job 1 op 2", "Operation 2");
                lock (agent.Output) Assert.Equal(2, agent.Output.Count(l => l.StartsWith("CONFIGURE WNDT=Operator Input")));

                agent.Append("PROBE=PROBE_FAIL");
                WaitFor("no response", "responding;", "Job 1 op 2", "Operation 2", "no response");
                lock (m_Errors) Assert.Contains("No secure object, probe failed.", m_Errors);
            }
        }

        [Fact]
        public void WithoutEnterpriseOnlyTheFirstTenPatternsApplyAndTheRestAreLogged()
        {
            DeviceConfig settings = Settings(0);
            var hid = new HIDConfig(ref settings);
            hid[1].Enabled = false;
            SetEntry(hid[10], "JOB", "eleventh");
            using (var agent = new Agent("LINE=JOB 7 OP 1"))
            {
                hid.Address = "127.0.0.1:" + agent.Port;
                Start(settings);
                WaitFor("Job 7 op 1");
                Thread.Sleep(1500);
                lock (m_Messages) Assert.Single(m_Messages);
                Assert.Equal(new[] { "Enterprise feature enabled on non-enterprise install: Regex: '10' - JOB" }, m_Errors);

                m_Terminal.Disconnect();
                m_Messages.Clear();
                agent.Append("LINE=JOB 8 OP 1");
                Start(settings, true);
                WaitFor("Job 8 op 1", "eleventh");
            }
        }

        [Fact]
        public void ConfigControlBindsEditsTestsARegexAndSaves()
        {
            DeviceConfig settings = Settings(8194);
            new HIDConfig(ref settings)[0].Sample = "JOB 1 OP 2";
            IConfigControl configControl = m_Factory.GetConfigControl();
            int changes = 0;
            configControl.SettingsChanged += (s, e) => changes++;
            string dialog = null;
            using (var form = new Form { Size = new System.Drawing.Size(700, 600) })
            {
                form.Controls.Add((Control)configControl);
                form.Show();
                Assert.True(configControl.LoadConfiguration(settings, true));
                TabControl tabs = Descendants((Control)configControl).OfType<TabControl>().Single();
                Assert.Equal(6, tabs.TabPages.Count);
                Assert.True(configControl.LoadConfiguration(settings, false));
                Assert.Equal(2, tabs.TabPages.Count);

                List<Control> controls = Descendants((Control)configControl).ToList();
                Assert.Equal("127.0.0.1:8194", controls.Single(c => c.Name == "MachineURLTextBox").Text);
                Assert.Equal("Operator Input", controls.Single(c => c.Name == "HIDWindowTitleTextBox").Text);
                controls.Single(c => c.Name == "MachineURLTextBox").Text = "127.0.0.1:8200";

                tabs.SelectedIndex = 1;
                Application.DoEvents();
                var timer = new System.Windows.Forms.Timer { Interval = 200 };
                timer.Tick += (s, e) =>
                {
                    timer.Stop();
                    RegexTestForm test = Application.OpenForms.OfType<RegexTestForm>().Single();
                    dialog = test.Pattern + "|" + test.Template + "|" + test.Sample;
                    test.Template = @"\Value2 of job \Value1";
                    test.Sample = "JOB 3 OP 4";
                    test.DialogResult = DialogResult.OK;
                };
                timer.Start();
                Descendants(tabs.SelectedTab).OfType<Button>().Single(b => b.Name == "RegexTestButton1").PerformClick();
                Assert.Equal(@"\Value2 of job \Value1", Descendants(tabs.SelectedTab).Single(c => c.Name == "OutputTextBox1").Text);
                // Under Mono the radio's text boxes follow it only at the next load, and the dialog pushes them back: edit it after.
                ((RadioButton)controls.Single(c => c.Name == "HIDWindowHotKeyRadioButton")).PerformClick();
                Assert.True(configControl.IsSettingsValid());
            }
            Assert.Equal(@"^JOB (\d+) OP (\d+)$|Job \Value1 op \Value2|JOB 1 OP 2", dialog);
            string path = Path.GetTempFileName();
            configControl.FinalConfiguration(settings).Save(path);
            DeviceConfig saved = DeviceConfig.Load(path);
            File.Delete(path);
            Assert.Equal("127.0.0.1:8200", saved.GetString("IPAddress", null));
            Assert.Equal("True", saved.GetString("HIDWindowUseHotKey", null));
            Assert.Equal(@"\Value2 of job \Value1", saved.GetString("Output0", null));
            Assert.Equal("JOB 3 OP 4", saved.GetString("Sample0", null));
            Assert.True(changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            PluginInformation info = m_Factory.GetProtocolInformation();
            Assert.Equal("Secure HID", info.Name);
            Assert.Equal(64, info.Icon.Width);
        }

        private static IEnumerable<Control> Descendants(Control control)
        {
            return control.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c)));
        }
    }
}

