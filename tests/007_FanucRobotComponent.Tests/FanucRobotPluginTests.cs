using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using System.Windows.Forms;
using FanucRobotComponent.GUIComponents;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.CNCService.Plugins.State_Machines;
using Predator.GUI;
using Xunit;

namespace FanucRobotComponent.Tests
{
    public class FanucRobotPluginTests : IDisposable
    {
        private static readonly string Here = AppDomain.CurrentDomain.BaseDirectory;
        private readonly string m_Folder = Path.Combine(Path.GetTempPath(), "robot007-" + Guid.NewGuid().ToString("N"));
        private readonly string m_Summary;
        private readonly int m_Port;
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly List<string> m_Messages = new List<string>();
        private readonly List<string> m_Errors = new List<string>();
        private Process m_Device;

        public FanucRobotPluginTests()
        {
            Directory.CreateDirectory(Path.Combine(m_Folder, "MD"));
            m_Summary = Path.Combine(m_Folder, "MD", "SUMMARY.DG");
            File.Copy(Path.Combine(Here, "SUMMARY.DG"), m_Summary);
            File.Copy(Path.Combine(Here, "NUMREG.VA"), Path.Combine(m_Folder, "MD", "NUMREG.VA"));
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            m_Port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
        }

        public void Dispose()
        {
            if (m_Device != null)
            {
                m_Device.Kill();
            }
            Directory.Delete(m_Folder, true);
        }

        private void StartDevice()
        {
            m_Device = Process.Start(new ProcessStartInfo("mono", string.Format("\"{0}\" --port {1} --folder \"{2}\"", Path.Combine(Here, "HttpDevice.exe"), m_Port, m_Folder))
                                     { UseShellExecute = false, RedirectStandardOutput = true });
            m_Device.StandardOutput.ReadLine();
        }

        private DeviceConfig Settings()
        {
            DeviceConfig config = DeviceConfig.Load(Path.Combine(Here, "settings.xml"));
            config.SetString("RobotHost", "127.0.0.1:" + m_Port);
            return config;
        }

        private ITerminal Connect(DeviceConfig settings, bool enterprise)
        {
            ITerminal terminal = m_Factory.GetTerminal();
            terminal.Enterprise = enterprise;
            // Digital I/O messages end in a line break and an unchanged point sends the break alone.
            terminal.MessageReceived += (s, e) => { if (e.Message.Trim().Length > 0) lock (m_Messages) m_Messages.Add(e.Message.Trim()); };
            terminal.LogError += (s, e) => { lock (m_Errors) m_Errors.Add(e.Message); };
            Assert.True(terminal.LoadSettings(settings));
            Assert.True(terminal.Connect());
            return terminal;
        }

        private void WaitFor(string message)
        {
            Assert.True(SpinWait.SpinUntil(() => { lock (m_Messages) return m_Messages.Contains(message); }, 5000), "no message " + message + ": " + string.Join("|", m_Messages) + " / " + string.Join("|", m_Errors));
        }

        private void SetSignals(params string[] replacements)
        {
            string page = File.ReadAllText(Path.Combine(Here, "SUMMARY.DG"));
            for (int i = 0; i < replacements.Length; i += 2)
            {
                page = page.Replace(replacements[i], replacements[i + 1]);
            }
            File.WriteAllText(m_Summary + ".new", page);
            File.Copy(m_Summary + ".new", m_Summary, true);
        }

        [Fact]
        public void PollReportsStateProgramLineDigitalIOAndRegistersAndFollowsThePages()
        {
            DeviceConfig settings = Settings();
            settings.SetBool("DigitalIOEnable10", true);
            settings.SetString("DigitalIOAddressType10", "DIN");
            settings.SetUInt("DigitalIOAddress10", 1);
            settings.SetString("DigitalIOHigh10", "only with enterprise");
            settings.SetBool("DigitalIOEnable11", true);
            settings.SetUInt("DigitalIOAddress11", 4);
            StartDevice();
            ITerminal terminal = Connect(settings, false);
            WaitFor("R2 7");
            Assert.Equal(new[] { "running", "part present", "gripper open", "program PICK", "line 7", "R2 7" }, m_Messages);
            Assert.Equal(new[] { "Enterprise feature enabled on non-enterprise install: Digital IO: '11' - 4" }, m_Errors);
            Assert.True(terminal.isResponding());

            SetSignals("SO[1] ON", "SO[1] OFF", "SO[2] OFF", "SO[2] ON");
            WaitFor("paused");
            SetSignals("TP ESTOP            FALSE", "TP ESTOP            TRUE");
            WaitFor("e-stop");
            SetSignals("Low Air Alarm       FALSE", "Low Air Alarm       TRUE", "DOUT[1] OFF", "DOUT[1] ON");
            WaitFor("alarm Low Air");
            WaitFor("gripper closed");
            Assert.True(terminal.Disconnect());
        }

        [Fact]
        public void NoRobotIsNotRespondingUntilItAnswers()
        {
            ITerminal terminal = Connect(Settings(), true);
            WaitFor("no response");
            Assert.False(terminal.isResponding());
            StartDevice();
            WaitFor("R2 7");
            Assert.True(terminal.isResponding());
            Assert.Equal("no response", m_Messages[0]);
            Assert.Equal("respondingrunning", m_Messages[1]);
            Thread.Sleep(1500);
            Assert.True(terminal.Disconnect());
            Assert.Equal(new[] { "No longer receiving 'No Response' from machine." }, m_Errors);
        }

        [Fact]
        public void ConfigControlShowsEnterpriseTabsAndSavesEdits()
        {
            DeviceConfig settings = Settings();
            IConfigControl configControl = m_Factory.GetConfigControl();
            using (var form = new Form())
            {
                form.Controls.Add((Control)configControl);
                form.Show();
                Assert.True(configControl.LoadConfiguration(settings, false));
                TabControl tabs = Descendants((Control)configControl).OfType<TabControl>().First();
                Assert.Equal(5, tabs.TabPages.Count);
                Assert.True(configControl.LoadConfiguration(settings, true));
                Assert.Equal(9, tabs.TabPages.Count);

                PingAddressBox host = Descendants((Control)configControl).OfType<PingAddressBox>().Single();
                Assert.Equal("127.0.0.1:" + m_Port, host.Text);
                host.Text = "127.0.0.1:8707";
                RegisterControl registers = Descendants((Control)configControl).OfType<RegisterControl>().Single();
                tabs.SelectedTab = (TabPage)registers.Parent;
                CheckBox register1 = Descendants(registers).OfType<CheckBox>().First(c => c.Name == "Register1CheckBox");
                Assert.True(register1.Checked);
                register1.Checked = false;
                Assert.True(configControl.IsSettingsValid());
            }
            string saved = Path.Combine(m_Folder, "saved.xml");
            configControl.FinalConfiguration(settings).Save(saved);
            DeviceConfig reloaded = DeviceConfig.Load(saved);
            Assert.Equal("127.0.0.1:8707", reloaded.GetString("RobotHost", null));
            Assert.False(reloaded.GetBool("RegisterEnabled1", true));
            Assert.Equal("R2 \\Value", reloaded.GetString("RegisterOutput1", null));
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            PluginInformation info = m_Factory.GetProtocolInformation();
            Assert.Equal("Fanuc Robot", info.Name);
            Assert.False(string.IsNullOrEmpty(info.Details));
            Assert.NotNull(info.Icon);
        }

        private static IEnumerable<Control> Descendants(Control control)
        {
            return control.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c)));
        }
    }
}
