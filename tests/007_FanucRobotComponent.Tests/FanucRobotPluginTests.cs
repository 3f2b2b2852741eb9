/*
 * Runs the robot plug-in against an HTTP process that serves copies of SUMMARY.DG and NUMREG.VA
 * from a per-test MD folder on a free port. Tests start a terminal through TerminalRecorder,
 * change the served status page with SetSignals, and wait for the expected messages. Others drive
 * the settings control and read back what it saved. StartDevice is separate from the constructor
 * so a test can connect before any robot answers.
 */
using System;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using FanucRobotComponent.GUIComponents;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using Predator.GUI;
using TestSupport;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace FanucRobotComponent.Tests
{
    public class FanucRobotPluginTests : IDisposable
    {
        /// <summary>
        /// The build output folder, which holds SUMMARY.DG, NUMREG.VA and settings.xml.
        /// </summary>
        private static readonly string Here = AppDomain.CurrentDomain.BaseDirectory;
        private readonly string m_Folder = Path.Combine(Path.GetTempPath(), "robot007-" + Guid.NewGuid().ToString("N"));
        private readonly string m_Summary;
        private readonly int m_Port;
        private readonly IPluginFactory m_Factory = new PluginFactory();
        // Digital I/O messages end in a line break and an unchanged point sends the break alone.
        private readonly TerminalRecorder m_Run = new TerminalRecorder(TerminalRecorder.Trimmed);
        private HttpDeviceProcess m_Device;

        public FanucRobotPluginTests()
        {
            // The MD subfolder matches the page paths the plug-in requests, /MD/SUMMARY.DG and
            // /MD/NUMREG.VA.
            Directory.CreateDirectory(Path.Combine(m_Folder, "MD"));
            m_Summary = Path.Combine(m_Folder, "MD", "SUMMARY.DG");
            File.Copy(Path.Combine(Here, "SUMMARY.DG"), m_Summary);
            File.Copy(Path.Combine(Here, "NUMREG.VA"), Path.Combine(m_Folder, "MD", "NUMREG.VA"));
            // Chosen up front so the settings can name the port even while nothing listens on it.
            m_Port = Ports.Free();
        }

        public void Dispose()
        {
            // Null when the test never started the device.
            if (m_Device != null)
            {
                m_Device.Dispose();
            }
            Directory.Delete(m_Folder, true);
        }

        private void StartDevice()
        {
            m_Device = new HttpDeviceProcess(m_Folder, m_Port);
        }

        private DeviceConfig Settings()
        {
            DeviceConfig config = DeviceConfig.Load(Path.Combine(Here, "settings.xml"));
            // Replaces the host from settings.xml with this test's device.
            config.SetString("RobotHost", "127.0.0.1:" + m_Port);
            return config;
        }

        private ITerminal Connect(DeviceConfig settings, bool enterprise)
        {
            return m_Run.Start(m_Factory, settings, enterprise).Terminal;
        }

        private void WaitFor(string message)
        {
            m_Run.WaitFor(message, 5000);
        }

        private void SetSignals(params string[] replacements)
        {
            // Edit always starts from the original page in Here, so each call undoes the previous
            // call's replacements. Arguments are pairs of old text then new text.
            File.WriteAllText(m_Summary + ".new", HttpDeviceProcess.Edit(Path.Combine(Here, "SUMMARY.DG"), replacements));
            // The page is built in a side file and then copied over the served one.
            File.Copy(m_Summary + ".new", m_Summary, true);
        }

        [Fact]
        public void PollReportsStateProgramLineDigitalIOAndRegistersAndFollowsThePages()
        {
            DeviceConfig settings = Settings();
            // Digital I/O point 10 is set as DIN 1 with a high text. Point 11 gets only address 4
            // and keeps the other values from settings.xml.
            settings.SetBool("DigitalIOEnable10", true);
            settings.SetString("DigitalIOAddressType10", "DIN");
            settings.SetUInt("DigitalIOAddress10", 1);
            settings.SetString("DigitalIOHigh10", "only with enterprise");
            settings.SetBool("DigitalIOEnable11", true);
            settings.SetUInt("DigitalIOAddress11", 4);
            StartDevice();
            // false means a non-enterprise install.
            ITerminal terminal = Connect(settings, false);
            WaitFor("R2 7");
            Assert.Equal(new[] { "running", "part present", "gripper open", "program PICK", "line 7", "R2 7" }, m_Run.Messages);
            // Only point 11 is reported as an enterprise feature on this install.
            Assert.Equal(new[] { "Enterprise feature enabled on non-enterprise install: Digital IO: '11' - 4" }, m_Run.Errors);
            Assert.True(terminal.isResponding());

            // SO[1] goes off and SO[2] on, which should give the paused state.
            SetSignals("SO[1] ON", "SO[1] OFF", "SO[2] OFF", "SO[2] ON");
            WaitFor("paused");
            // This edit starts again from the original page, so SO[1] and SO[2] are back to their
            // first values and only TP ESTOP changes.
            SetSignals("TP ESTOP            FALSE", "TP ESTOP            TRUE");
            WaitFor("e-stop");
            // One edit raises the alarm and switches DOUT[1]; both resulting messages are awaited.
            SetSignals("Low Air Alarm       FALSE", "Low Air Alarm       TRUE", "DOUT[1] OFF", "DOUT[1] ON");
            WaitFor("alarm Low Air");
            WaitFor("gripper closed");
            Assert.True(terminal.Disconnect());
        }

        [Fact]
        public void NoRobotIsNotRespondingUntilItAnswers()
        {
            // No device is running yet, and the install is enterprise.
            ITerminal terminal = Connect(Settings(), true);
            WaitFor("no response");
            Assert.False(terminal.isResponding());
            StartDevice();
            // Starting the device lets the same terminal recover without reconnecting.
            WaitFor("R2 7");
            Assert.True(terminal.isResponding());
            Assert.Equal("no response", m_Run.Messages[0]);
            // The Trimmed recorder receives the recovery and the state as the single message
            // "respondingrunning".
            Assert.Equal("respondingrunning", m_Run.Messages[1]);
            // Polling runs on for 1.5 s before disconnecting. The errors afterwards must hold only
            // the recovery notice.
            Thread.Sleep(1500);
            Assert.True(terminal.Disconnect());
            Assert.Equal(new[] { "No longer receiving 'No Response' from machine." }, m_Run.Errors);
        }

        [Fact]
        public void ConfigControlShowsEnterpriseTabsAndSavesEdits()
        {
            DeviceConfig settings = Settings();
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, false));
                TabControl tabs = Descendants(ui.Control).OfType<TabControl>().First();
                // The same TabControl shows 5 tabs on a non-enterprise load and 9 after reloading
                // as enterprise.
                Assert.Equal(5, tabs.TabPages.Count);
                Assert.True(ui.Config.LoadConfiguration(settings, true));
                Assert.Equal(9, tabs.TabPages.Count);

                PingAddressBox host = Descendants(ui.Control).OfType<PingAddressBox>().Single();
                Assert.Equal("127.0.0.1:" + m_Port, host.Text);
                host.Text = "127.0.0.1:8707";
                RegisterControl registers = Descendants(ui.Control).OfType<RegisterControl>().Single();
                // Selects the register tab before editing its check boxes.
                tabs.SelectedTab = (TabPage)registers.Parent;
                CheckBox register1 = Descendants(registers).OfType<CheckBox>().First(c => c.Name == "Register1CheckBox");
                Assert.True(register1.Checked);
                register1.Checked = false;
                // Unchecking a register disables its output box.
                Assert.False(Descendants(registers).Single(c => c.Name == "Output1RichTextBox").Enabled);
                Descendants(registers).OfType<CheckBox>().Single(c => c.Name == "Register3CheckBox").Checked = true;
                Control output3 = Descendants(registers).Single(c => c.Name == "Output3RichTextBox");
                Assert.True(output3.Enabled);
                output3.Text = "R5 \\Value";
                Assert.True(ui.Config.IsSettingsValid());
            }
            DeviceConfig reloaded = ui.Saved(settings);
            Assert.Equal("127.0.0.1:8707", reloaded.GetString("RobotHost", null));
            Assert.False(reloaded.GetBool("RegisterEnabled1", true));
            // The disabled register's output keeps its text.
            Assert.Equal("R2 \\Value", reloaded.GetString("RegisterOutput1", null));
            Assert.True(reloaded.GetBool("RegisterEnabled3", false));
            Assert.Equal("R5 \\Value", reloaded.GetString("RegisterOutput3", null));
        }

        [Fact]
        public void DisablingTheControlKeepsTheRegistersEnabled()
        {
            DeviceConfig settings = Settings();
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, false));
                RegisterControl registers = Descendants(ui.Control).OfType<RegisterControl>().Single();
                Descendants(ui.Control).OfType<TabControl>().First().SelectedTab = (TabPage)registers.Parent;
                ui.Control.Enabled = false;
            }
            // The default is false, so true shows the saved setting kept register 1 enabled.
            Assert.True(ui.Saved(settings).GetBool("RegisterEnabled1", false));
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            PluginInformation info = m_Factory.GetProtocolInformation();
            Assert.Equal("Fanuc Robot", info.Name);
            // The details text must be non-empty and an icon must be present.
            Assert.False(string.IsNullOrEmpty(info.Details));
            Assert.NotNull(info.Icon);
        }

    }
}
