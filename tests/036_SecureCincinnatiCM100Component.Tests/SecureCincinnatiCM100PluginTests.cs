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

namespace SecureCincinnatiCM100Component.Tests
{
    public class SecureCincinnatiCM100PluginTests : IDisposable
    {
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly TerminalRecorder m_Run = new TerminalRecorder(TerminalRecorder.Trimmed);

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

        private void WaitFor(params string[] messages)
        {
            m_Run.Until(() => m_Run.Messages.SequenceEqual(messages), 8000);
        }

        public void Dispose()
        {
            m_Run.Dispose();
        }

        [Fact]
        public void PollReportsCycleIdleAndAlarmFromTheStatusCode()
        {
            using (var agent = new AgentProcess("STATUS=1900", "ALARM="))
            {
                m_Run.Start(m_Factory, Settings(agent.Port));
                WaitFor("cycle");
                agent.Write("STATUS=1902", "ALARM=");
                WaitFor("cycle", "cycle end;");
                agent.Write("STATUS=2105", "ALARM=Spindle overload");
                WaitFor("cycle", "cycle end;", "alarm Spindle overload");
                Assert.True(m_Run.Terminal.isResponding());
                lock (agent.Output) Assert.Contains("CONFIGURE DBNM=CM100 -> CONFIGURE_OK", agent.Output);
            }
        }

        [Fact]
        public void SettingsLoadedAgainSendTheNewDatabaseName()
        {
            using (var agent = new AgentProcess("STATUS=1900", "ALARM="))
            {
                m_Run.Start(m_Factory, Settings(agent.Port));
                WaitFor("cycle");
                DeviceConfig settings = Settings(agent.Port);
                new SecureCincinnatiCM100Configuration(settings).DatabasePath = "CM100B";
                Assert.True(m_Run.Terminal.LoadSettings(settings));
                Assert.True(SpinWait.SpinUntil(() => agent.Count("CONFIGURE DBNM=CM100B") == 1, 8000));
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
        public void UnconfiguredAgentIsConfiguredAgainAndStaleOrUnreadableCodesAreHandled()
        {
            using (var agent = new AgentProcess("CONFIGURE=CONFIGURE_FAIL no database", "STATUS=1900|STALE", "ALARM="))
            {
                m_Run.Start(m_Factory, Settings(agent.Port));
                WaitFor("no response");
                agent.Write("STATUS=1900|STALE", "ALARM=");
                WaitFor("no response", "responding;");
                Thread.Sleep(2500);
                agent.Write("STATUS=E-STOP", "ALARM=Emergency stop");
                WaitFor("no response", "responding;", "error response");
                Assert.Equal(2, agent.Count("CONFIGURE DBNM=CM100"));
            }
        }

        [Fact]
        public void ConfigControlBindsEditsAndSaves()
        {
            DeviceConfig settings = Settings(8195);
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, false));
                List<TextBox> boxes = Descendants(ui.Control).OfType<TextBox>().ToList();
                Assert.Equal("127.0.0.1:8195", boxes.OfType<PingAddressBox>().Single().Text);

                boxes.OfType<PingAddressBox>().Single().Text = "localhost:8196";
                boxes.Single(b => b.Name == "DatabasePathTextBox").Text = "CM100B";
                Assert.True(ui.Config.IsSettingsValid());
            }
            DeviceConfig saved = ui.Saved(settings);
            Assert.Equal("localhost:8196", saved.GetString("Address", null));
            Assert.Equal("CM100B", saved.GetString("DatabasePath", null));
            Assert.True(ui.Changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            PluginAssert.Describes(m_Factory, "Secure Cincinnati CM100");
        }
    }
}
