using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using MTConnectComponent.GUIComponents;
using Predator.CNCService.Plugins;
using Predator.GUI;
using TestSupport;
using Xunit;

namespace MTConnectComponent.Tests
{
    /// <summary>One agent (stubs/HttpDevice) for the class, serving a temporary folder; each test polls its own subfolder.</summary>
    public sealed class Agent : IDisposable
    {
        public static readonly string Here = AppDomain.CurrentDomain.BaseDirectory;
        public readonly string Folder = Path.Combine(Path.GetTempPath(), "mtc021-" + Guid.NewGuid().ToString("N"));
        public readonly int Port;
        private readonly HttpDeviceProcess m_Device;

        public Agent()
        {
            Directory.CreateDirectory(Folder);
            File.Copy(Path.Combine(Here, "agent", "1.4", "probe.xml"), Path.Combine(Folder, "probe.xml"));
            m_Device = new HttpDeviceProcess(Folder, 0, "probe.xml");
            Port = m_Device.Port;
        }

        /// <summary>A subfolder holding the version's current document with the given replacements; returns its name.</summary>
        public string Serve(string version, params string[] replacements)
        {
            string name = Guid.NewGuid().ToString("N");
            Directory.CreateDirectory(Path.Combine(Folder, name));
            Write(name, version, replacements);
            return name;
        }

        public void Write(string name, string version, params string[] replacements)
        {
            File.WriteAllText(Path.Combine(Folder, name, "current"), HttpDeviceProcess.Edit(Path.Combine(Here, "agent", version, "current"), replacements));
        }

        public void Dispose()
        {
            m_Device.Dispose();
            Directory.Delete(Folder, true);
        }
    }

    public class MTConnectPluginTests : IClassFixture<Agent>
    {
        private const string EStop = "ARMED", Triggered = "TRIGGERED";
        private const string NoAlarm = "nativeCode=\"0\"/>", Alarm = "nativeCode=\"1010\">Spindle overload</Alarm>";
        private readonly Agent m_Agent;
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly TerminalRecorder m_Run = new TerminalRecorder(TerminalRecorder.Lines);

        public MTConnectPluginTests(Agent agent)
        {
            m_Agent = agent;
        }

        private static DeviceConfig Settings(string address, string version)
        {
            DeviceConfig config = DeviceConfig.Load(Path.Combine(Agent.Here, "sample-settings.xml"));
            config.SetString("Address", address);
            config.SetString("ProtocolVersion", version);
            config.SetString("StartAlarm", "Alarm \\Value (\\Type): \\Message");
            return config;
        }

        private ITerminal Start(DeviceConfig settings)
        {
            return m_Run.Start(m_Factory, settings, true).Terminal;
        }

        private void WaitFor(params string[] lines)
        {
            m_Run.Until(() => lines.All(m_Run.Messages.Contains), 5000);
        }

        [Theory]
        [InlineData("1.1")]
        [InlineData("1.2")]
        [InlineData("1.3")]
        [InlineData("1.4")]
        public void PollActiveInAutomaticReportsTheGridStateValuesAndTagThroughHostAndPort(string version)
        {
            string folder = m_Agent.Serve(version);
            ITerminal terminal = Start(Settings("localhost:" + m_Agent.Port + "/" + folder, version));
            WaitFor("CS", "Parts: 42", "Program: O1234", "Spindle: 1200 rpm", "Feed override: 100%", "Program item: pgm");
            Assert.True(terminal.isResponding());
            Assert.True(terminal.Disconnect());
        }

        public static IEnumerable<object[]> States()
        {
            foreach (string version in new[] { "1.1", "1.2", "1.3", "1.4" })
            {
                bool grid = version == "1.3" || version == "1.4";
                yield return new object[] { version, EStop, Triggered, "E-stop" };
                yield return new object[] { version, NoAlarm, Alarm, grid ? "Alarm 1010 (OTHER): Spindle overload" : "Alarm Spindle overload (OTHER): Spindle overload" };
                yield return new object[] { version, ">AVAILABLE<", ">UNAVAILABLE<", "Machine unavailable" };
            }
        }

        [Theory]
        [MemberData(nameof(States))]
        public void EStopAlarmAndUnavailableAreReportedAndEndWhenTheyClear(string version, string from, string to, string expected)
        {
            string folder = m_Agent.Serve(version, from, to);
            ITerminal terminal = Start(Settings("http://127.0.0.1:" + m_Agent.Port + "/" + folder, version));
            WaitFor(expected);
            Assert.DoesNotContain("CS", m_Run.Messages);
            m_Agent.Write(folder, version);
            WaitFor("CS");
            Assert.True(terminal.Disconnect());
            Assert.Equal(1, m_Run.Messages.Count(l => l == expected));
        }

        [Theory]
        [InlineData("1.3")]
        [InlineData("1.4")]
        public void EachSpindleReportsItsOwnGridState(string version)
        {
            DeviceConfig settings = Settings("http://127.0.0.1:" + m_Agent.Port + "/" + m_Agent.Serve(version), version);
            settings.SetString("SpindleHandlingStyle", "2 Spindles");
            settings.SetString("SpindleName", "S1dir");
            settings.SetString("SpindleName2", "S2dir");
            ITerminal terminal = Start(settings);
            // Spindle 1 turns: active; spindle 2 stands: an active automatic program counts as ready for it.
            WaitFor("CS", "2CE");
            Assert.True(terminal.Disconnect());
        }

        [Theory]
        [InlineData("1.1")]
        [InlineData("1.2")]
        [InlineData("1.3")]
        [InlineData("1.4")]
        public void APathWithoutStateReportsTheDocumentsValues(string version)
        {
            DeviceConfig settings = Settings("http://127.0.0.1:" + m_Agent.Port + "/" + m_Agent.Serve(version), version);
            settings.SetString("Path", "S1");
            ITerminal terminal = Start(settings);
            WaitFor("CS", "Spindle: 1200 rpm");
            Assert.True(terminal.Disconnect());
        }

        [Theory]
        [InlineData("1.1")]
        [InlineData("1.2")]
        [InlineData("1.3")]
        public void TheOperatorIdIsReportedAsOperator(string version)
        {
            string folder = m_Agent.Serve(version, "<Program ", "<OperatorId dataItemId=\"op\">OP7</OperatorId><Program ");
            DeviceConfig settings = Settings("http://127.0.0.1:" + m_Agent.Port + "/" + folder, version);
            settings.SetString("EnableOperatorID", "True");
            settings.SetString("StartOperatorID", "Operator: \\Value");
            settings.SetString("EnablePalletID", "True");
            settings.SetString("StartPalletID", "Pallet: \\Value");
            ITerminal terminal = Start(settings);
            WaitFor("CS", "Operator: OP7");
            Assert.True(terminal.Disconnect());
            Assert.DoesNotContain("Pallet: OP7", m_Run.Messages);
        }

        [Theory]
        [InlineData("1.1")]
        [InlineData("1.2")]
        [InlineData("1.3")]
        [InlineData("1.4")]
        public void NoAgentIsNotResponding(string version)
        {
            ITerminal terminal = Start(Settings("http://127.0.0.1:1/", version));
            m_Run.Wait(() => m_Run.Errors.Any(e => e.Contains("Connection refused")), 10000);
            Assert.False(terminal.isResponding());
            Assert.True(terminal.Disconnect());
            Assert.DoesNotContain("CS", m_Run.Messages);
        }

        [Fact]
        public void AFileAddressNotEndingInCurrentIsReadAsGiven()
        {
            string folder = m_Agent.Serve("1.4");
            ITerminal terminal = Start(Settings(Path.Combine(m_Agent.Folder, folder, "current") + ".xml", "1.4"));
            File.Copy(Path.Combine(m_Agent.Folder, folder, "current"), Path.Combine(m_Agent.Folder, folder, "current.xml"));
            WaitFor("CS");
            Assert.True(terminal.Disconnect());
        }

        [Fact]
        public void BrowserListsTheAgentsDevices()
        {
            using (var browser = new MTConnectBrowser { Address = "localhost:" + m_Agent.Port })
            {
                browser.Show();
                var list = (ListView)browser.Controls.Find("MachineListView", true).Single();
                var deadline = DateTime.Now.AddSeconds(5);
                while (list.Items.Count < 2 && DateTime.Now < deadline)
                {
                    Application.DoEvents();
                    Thread.Sleep(20);
                }
                Assert.Equal(new[] { "VMC", "Lathe" }, list.Items.Cast<ListViewItem>().Select(i => i.Text));
            }
        }

        [Fact]
        public void BrowserKeepsTheDevicesOfTheLastAddressWhenAnEarlierCheckAnswersLate()
        {
            // A slow agent holds its answer (a probe with VMC renamed Old) until the check of the address typed after it is shown.
            var slowAgent = new TcpListener(IPAddress.Loopback, 0);
            slowAgent.Start();
            var release = new ManualResetEventSlim();
            Task answered = slowAgent.AcceptTcpClientAsync().ContinueWith(accepted =>
            {
                using (TcpClient client = accepted.Result)
                using (var request = new StreamReader(client.GetStream()))
                {
                    while (request.ReadLine().Length > 0) { }
                    release.Wait();
                    string probe = File.ReadAllText(Path.Combine(Agent.Here, "agent", "1.4", "probe.xml")).Replace("\"VMC\"", "\"Old\"");
                    byte[] response = Encoding.UTF8.GetBytes("HTTP/1.0 200 OK\r\nContent-Length: " + Encoding.UTF8.GetByteCount(probe) + "\r\n\r\n" + probe);
                    client.GetStream().Write(response, 0, response.Length);
                }
            });
            Action<Func<bool>, int> pump = (until, seconds) =>
            {
                var deadline = DateTime.Now.AddSeconds(seconds);
                while (!until() && DateTime.Now < deadline)
                {
                    Application.DoEvents();
                    Thread.Sleep(20);
                }
            };
            using (var browser = new MTConnectBrowser { Address = "localhost:" + ((IPEndPoint)slowAgent.LocalEndpoint).Port })
            {
                browser.Show();
                var list = (ListView)browser.Controls.Find("MachineListView", true).Single();
                browser.Controls.Find("MachinePingAddressBox", true).Single().Text = "localhost:" + m_Agent.Port;
                pump(() => list.Items.Count == 2, 5);
                release.Set();
                Assert.True(answered.Wait(5000));
                pump(() => list.Items[0].Text != "VMC", 2);
                Assert.Equal(new[] { "VMC", "Lathe" }, list.Items.Cast<ListViewItem>().Select(i => i.Text));
            }
            slowAgent.Stop();
        }

        [Fact]
        public void SetupControlEditsTheSettingsAndSwitchesVersion()
        {
            DeviceConfig settings = Settings("localhost:" + m_Agent.Port, "1.4");
            var ui = new ConfigControlForm(m_Factory);
            Control control = ui.Control;
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, true));
                var versions = (ComboBox)control.Controls.Find("VersionSelectComboBox", true).Single();
                Assert.Equal("Version 1.4", versions.SelectedItem);
                var tabs = (TabControl)control.Controls.Find("ConfigTabControl", true).Single();
                tabs.SelectedTab = (TabPage)control.Controls.Find("MachineStatusTabPage", true).Single();
                versions.SelectedItem = "Version 1.2";
                var missing = (CheckBox)control.Controls.Find("ControllerModeMissingEnabledCheckBox", true).Single();
                Control hold = control.Controls.Find("FeedHoldActive1_2TextBox", true).Single();
                missing.Checked = true;
                Assert.False(hold.Enabled);
                missing.Checked = false;
                // The browser disables the window while it is open; cancelled, it leaves the box unticked and the row open.
                var timer = new System.Windows.Forms.Timer { Interval = 500 };
                timer.Tick += (s, e) => { timer.Stop(); ((Button)Application.OpenForms.OfType<MTConnectBrowser>().Single().Controls.Find("CancelButton", true).Single()).PerformClick(); };
                timer.Start();
                tabs.SelectedTab = (TabPage)control.Controls.Find("MachineConnectionTabPage", true).Single();
                ((Button)control.Controls.Find("BrowseMachineButton", true).Single()).PerformClick();
                Assert.True(hold.Enabled);
                hold.Text = "HOLD";
                missing.Checked = true;
                control.Controls.Find("MachineURLAddressTextBox", true).Single().Text = "agent:7878";
                Assert.True(ui.Config.IsSettingsValid());
            }
            DeviceConfig saved = ui.Saved(settings);
            Assert.Equal("agent:7878", saved.GetString("Address", null));
            Assert.Equal("1.2", saved.GetString("ProtocolVersion", null));
            Assert.Equal("HOLD", saved.GetString("FeedHoldActive", null));
            Assert.Equal("True", saved.GetString("ControllerModeMissingEnabled", null));
        }
    }
}
