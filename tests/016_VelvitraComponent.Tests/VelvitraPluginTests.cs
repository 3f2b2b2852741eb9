/*
 * Each test writes a control file whose path the constructor puts in LSV2_CONTROL_FILE, then
 * starts the plug-in's terminal through the factory and records its messages. WriteControl fills
 * the numbered keys that hold the operation mode, program status, program with line, error and
 * version. Settings turns on connection-status, machine-state, alarm, program-name and line
 * messages, each with its own text, so every message shows which rule produced it. Some tests
 * delete or rewrite the file while polling to show losing and regaining the control.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.GUI;
using TestSupport;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace VelvitraComponent.Tests
{
    /// <summary>The plug-in as the host joins it, against the control stand-in (stubs/LSV2Control) reading the file each test writes.</summary>
    public class VelvitraPluginTests : IDisposable
    {
        /// <summary>
        /// GetTempFileName creates an empty file. Tests overwrite it with WriteControl or delete
        /// it, and Dispose removes it.
        /// </summary>
        private readonly string m_File = Path.GetTempFileName();
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly TerminalRecorder m_Run = new TerminalRecorder();

        public VelvitraPluginTests()
        {
            // xUnit builds a new instance for each test, so each test's terminal reads that test's
            // own file.
            Environment.SetEnvironmentVariable("LSV2_CONTROL_FILE", m_File);
        }

        public void Dispose()
        {
            File.Delete(m_File);
        }

        private static DeviceConfig Settings()
        {
            var config = new DeviceConfig();
            var velvitra = new VelvitraConfiguration(config) { Address = "127.0.0.1" };
            velvitra.PollTimers.PollSpeed = 1;
            velvitra.ConnectionStatus.EnableNoResponse = true;
            // The trailing space matters: on reconnect the end text is put in front of the next
            // state message, giving "connected cycle ".
            velvitra.ConnectionStatus.StartNoResponse = "not connected ";
            velvitra.ConnectionStatus.EndNoResponse = "connected ";
            velvitra.ConnectionStatus.EnableUnavailable = true;
            velvitra.ConnectionStatus.StartUnavailable = "not supported";
            velvitra.MachineStatus.EnableAlarm = true;
            velvitra.MachineStatus.StartAlarm = "alarm \\Value";
            // These keys are written straight into the DeviceConfig as "Enable"+state and
            // "Start"+state; each message is the lowercased state plus a space, e.g. "mdi ".
            foreach (string state in new[] { "Cycle", "Idle", "Manual", "MDI", "Jog", "Auto" })
            {
                config.SetBool("Enable" + state, true);
                config.SetString("Start" + state, state.ToLower() + " ");
            }
            velvitra.Counters.EnableProgramName = true;
            velvitra.Counters.StartProgramName = "program \\Value";
            velvitra.Counters.EnableLineNumber = true;
            velvitra.Counters.StartLineNumber = "line \\Value";
            return config;
        }

        private void WriteControl(string status, string mode, string error = "0: No error", string tnc = "TNC 640")
        {
            // Key 1 takes the mode, key 2 the status, key 4 the program with its line in brackets,
            // key 6 the error and key 10 "Text of " plus the error. WriteControl("0: Started", "4:
            // Automatic") writes "1=4: Automatic" and "2=0: Started".
            File.WriteAllText(m_File, string.Format("IPAddress=127.0.0.1\n1={0}\n2={1}\n4=TNC:\\PROG\\PART1.H (12)\n6={2}\n10=Text of {2}\nVersionTNC={3}\n", mode, status, error, tnc));
        }

        /// <summary>Connects the factory's terminal, polls until <paramref name="expected"/> messages came (5 s at most) and disconnects.</summary>
        private ITerminal Poll(int expected, Action whilePolling = null)
        {
            // Starts with no enterprise flag, and keeps the terminal so tests can ask isResponding
            // after Stop.
            ITerminal terminal = m_Run.Start(m_Factory, Settings()).Terminal;
            // whilePolling runs on the test thread after the terminal has started and before the
            // final wait, so it can change the file while polling goes on.
            if (whilePolling != null) whilePolling();
            m_Run.WaitFor(expected);
            m_Run.Stop();
            return terminal;
        }

        /// <summary>
        /// Started and Idle give cycle and idle whatever the mode. With Interrupted the mode
        /// decides, and "3: Single Step" maps to jog.
        /// </summary>
        [Theory]
        [InlineData("0: Started", "4: Automatic", "cycle ")]
        [InlineData("7: Idle", "4: Automatic", "idle ")]
        [InlineData("3: Interrupted", "0: Manual", "manual ")]
        [InlineData("3: Interrupted", "1: MDI", "mdi ")]
        [InlineData("3: Interrupted", "3: Single Step", "jog ")]
        [InlineData("3: Interrupted", "4: Automatic", "auto ")]
        public void ProgramStatusGivesTheStateElseTheOperationModeDoes(string status, string mode, string expected)
        {
            WriteControl(status, mode);
            Poll(1);
            Assert.Equal(expected, m_Run.Messages.First());
        }

        [Fact]
        public void PollSendsProgramNameAndLineAndLogsTheVersions()
        {
            WriteControl("0: Started", "4: Automatic");
            Poll(3);
            Assert.Equal(new[] { "cycle ", "program PART1", "line 12" }, m_Run.Messages.Take(3));
            Assert.Contains("TNC Version: TNC 640", m_Run.Errors);
        }

        [Theory]
        [InlineData("5: Error", "101: Tool broken")]
        [InlineData("7: Idle", "182: Hardware fault")]
        public void AlarmNumberAndTextBecomeTheAlarm(string status, string error)
        {
            WriteControl(status, "4: Automatic", error);
            Poll(1);
            Assert.Equal("alarm Text of " + error, m_Run.Messages.First());
        }

        [Fact]
        public void RefusedModelIsNotSupported()
        {
            // A model the plug-in refuses gives only the "not supported" message, yet the terminal
            // still counts as responding.
            WriteControl("0: Started", "4: Automatic", tnc: "TNC 426/430 PA");
            ITerminal terminal = Poll(1);
            Assert.Equal(new[] { "not supported" }, m_Run.Messages);
            Assert.Contains("This control model is not supported", m_Run.Errors);
            Assert.True(terminal.isResponding());
        }

        [Fact]
        public void NoControlIsTheNotConnectedState()
        {
            // With no file the control never answers, so the single message is the no-response
            // start text and isResponding is false.
            File.Delete(m_File);
            ITerminal terminal = Poll(1);
            Assert.Equal("not connected ", m_Run.Messages.Single());
            Assert.False(terminal.isResponding());
        }

        [Fact]
        public void LostControlIsNotConnectedUntilItAnswersAgain()
        {
            WriteControl("0: Started", "4: Automatic");
            // The first three messages are cycle, program and line. Deleting the file gives the
            // fourth, "not connected ", and writing it again gives the fifth, "connected cycle ".
            Poll(5, () =>
            {
                m_Run.WaitFor(3);
                File.Delete(m_File);
                m_Run.WaitFor(4);
                WriteControl("0: Started", "4: Automatic");
            });
            Assert.Equal(new[] { "not connected ", "connected cycle " }, m_Run.Messages.Skip(3).Take(2));
        }

        [Fact]
        public void ConfigControlEditsTheAddressAndRefusesAnEmptyOne()
        {
            DeviceConfig settings = Settings();
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, false));
                PingAddressBox address = Descendants(ui.Control).OfType<PingAddressBox>().Single();
                Assert.Equal("127.0.0.1", address.Text);

                address.Text = "";
                Assert.False(ui.Config.IsSettingsValid());
                address.Text = "localhost";
                Assert.True(ui.Config.IsSettingsValid());
            }
            // The edited address is stored under the key "Address".
            Assert.Equal("localhost", ui.Config.FinalConfiguration(settings).GetString("Address", null));
            Assert.True(ui.Changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            Assert.False(string.IsNullOrEmpty(PluginAssert.Describes(m_Factory, "Velvitra").Details));
        }

    }
}
