/*
 * Tests the laser plug-in, which reads a daily XML log named by the date from the configured
 * folder. Each test gets its own temporary folder, made by the constructor and deleted with its
 * contents by Dispose. Settings maps cycle, idle, e-stop, no-response and error to short messages,
 * and Poll runs them from the PluginFactory through a TerminalRecorder. Tests copy sample logs or
 * write blank and broken ones under today's name, then check messages, errors and isResponding;
 * others test the configuration control, the parser's counting and the address sanitizer.
 */
using System;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.GUI;
using TestSupport;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace CincinnatiLaserComponent.Tests
{
    public class LaserPluginTests : IDisposable
    {
        private static readonly string Here = AppDomain.CurrentDomain.BaseDirectory;
        /// <summary>
        /// The GUID in "N" format is 32 hex digits without dashes, so no two instances share a
        /// folder.
        /// </summary>
        private readonly string m_Folder = Path.Combine(Path.GetTempPath(), "laser003-" + Guid.NewGuid().ToString("N"));
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly TerminalRecorder m_Run = new TerminalRecorder();

        public LaserPluginTests()
        {
            Directory.CreateDirectory(m_Folder);
        }

        public void Dispose()
        {
            Directory.Delete(m_Folder, true);
        }

        /// <summary>Today's log in the test folder, as the laser names it.</summary>
        private string TodaysLog
        {
            // yyyyMMdd gives eight digits, year first; the sanitizer test below expects the same
            // name.
            get { return Path.Combine(m_Folder, DateTime.Now.ToString("yyyyMMdd") + ".xml"); }
        }

        private static DeviceConfig Settings(string location)
        {
            var config = new DeviceConfig();
            var laser = new CincinnatiLaserConfig(config) { LogLocation = location };
            laser.PollTimers.PollSpeed = 1;
            laser.MachineStatus.EnableCycle = true;
            laser.MachineStatus.StartCycle = "cycle";
            laser.MachineStatus.EnableIdle = true;
            laser.MachineStatus.StartIdle = "idle";
            laser.MachineStatus.EnableEmergencyStop = true;
            laser.MachineStatus.StartEmergencyStop = "e-stop";
            laser.ConnectionStatus.EnableNoResponse = true;
            laser.ConnectionStatus.StartNoResponse = "not responding";
            laser.ConnectionStatus.EndNoResponse = "responding";
            laser.ConnectionStatus.EnableErrorResponse = true;
            laser.ConnectionStatus.StartErrorResponse = "log error";
            return config;
        }

        /// <summary>Polls the factory's terminal until <paramref name="expected"/> messages came (5 s at most).</summary>
        private ITerminal Poll(string location, int expected)
        {
            m_Run.Start(m_Factory, Settings(location)).WaitFor(expected);
            return m_Run.Terminal;
        }

        [Theory]
        [InlineData("open-program.xml", "cycle")]
        [InlineData("open-estop.xml", "e-stop")]
        [InlineData("balanced.xml", "idle")]
        public void PollReportsTheStateOfTodaysLog(string log, string state)
        {
            // The log is in place before polling starts, so the first message already reflects it.
            File.Copy(Path.Combine(Here, log), TodaysLog);
            ITerminal terminal = Poll(m_Folder, 1);
            Assert.True(terminal.Disconnect());

            Assert.Equal(state, m_Run.Messages.First());
            Assert.Empty(m_Run.Errors);
        }

        [Fact]
        public void MissingLogIsTheErrorStateAndABlankLogIsNotResponding()
        {
            // With no log yet, the error message comes first and the logged error names the full
            // path, while the terminal still counts as responding.
            ITerminal terminal = Poll(m_Folder, 1);
            Assert.Equal("log error", m_Run.Messages[0]);
            Assert.Contains(m_Run.Errors, e => e.Contains(TodaysLog));
            Assert.True(terminal.isResponding());

            // A single space is a log with no content; unlike the missing log, this turns the
            // terminal to not responding.
            File.WriteAllText(TodaysLog, " ");
            m_Run.WaitFor(2);
            Assert.Equal("not responding", m_Run.Messages[1]);
            Assert.False(terminal.isResponding());

            // The sample is copied beside the log and swapped in with File.Replace. That way a
            // poll cannot see the log missing or half written, which would report the error state
            // instead.
            File.Copy(Path.Combine(Here, "open-program.xml"), TodaysLog + ".new");
            File.Replace(TodaysLog + ".new", TodaysLog, null);
            m_Run.WaitFor(4);
            Assert.True(terminal.Disconnect());
            // Messages 2 and 3 are the end of no-response, then the state of the sample.
            Assert.Equal(new[] { "responding", "cycle" }, m_Run.Messages.Skip(2).Take(2));
            Assert.True(terminal.isResponding());
        }

        [Fact]
        public void UnreadableLogIsTheErrorState()
        {
            // The elements are never closed, so the XML cannot be loaded.
            File.WriteAllText(TodaysLog, "<Log><ProgramStart>");
            ITerminal terminal = Poll(m_Folder, 1);
            Assert.True(terminal.Disconnect());

            Assert.Equal("log error", m_Run.Messages.First());
            Assert.Contains(m_Run.Errors, e => e.StartsWith("Failure to load XML content:"));
        }

        [Fact]
        public void ConfigControlSavesTheEditedLogLocation()
        {
            DeviceConfig settings = Settings(m_Folder);
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, true));
                // Loading the settings is not counted as a change.
                Assert.Equal(0, ui.Changes);
                PingAddressBox location = Descendants(ui.Control).OfType<PingAddressBox>().Single();
                Assert.Equal(m_Folder, location.Text);

                location.Text = @"\\laser\logs";
                // Pumps the form's message queue for up to 3000 ms until the edit is counted; the
                // final assert then checks it was counted exactly once.
                SpinWait.SpinUntil(() => { Application.DoEvents(); return ui.Changes > 0; }, 3000);
                Assert.True(ui.Config.IsSettingsValid());
            }
            Assert.Equal(@"\\laser\logs", ui.Config.FinalConfiguration(settings).GetString("LogLocation", null));
            Assert.Equal(1, ui.Changes);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            PluginAssert.Describes(m_Factory, "Protocol Name");
        }

        /// <summary>
        /// Case one has two starts and one stop, which leaves a program open, so cycle. In case two
        /// the start is closed, and two E-Stop faults with one clear leave one open, so e-stop. In
        /// case three the E-Stop fault is cleared and the uncleared door fault does not count, so
        /// neither holds.
        /// </summary>
        [Theory]
        [InlineData("<Log><ProgramStart>a</ProgramStart><ProgramStart>b</ProgramStart><ProgramStop>a</ProgramStop></Log>", false, true)]
        [InlineData("<Log><ProgramStart>a</ProgramStart><ProgramStop>a</ProgramStop><Fault>[L:5006] E-Stop</Fault><Fault>[L:5006] E-Stop</Fault><FaultCleared>[L:5006] E-Stop</FaultCleared></Log>", true, false)]
        [InlineData("<Log><Fault>[L:1200] Door open</Fault><Fault>[L:5006] E-Stop</Fault><FaultCleared>[L:5006] E-Stop</FaultCleared></Log>", false, false)]
        public void ParserCountsOpenStartsAgainstTheirEnds(string log, bool emergencyStop, bool cycle)
        {
            var parser = new CincinnatiLaserParser(new CincinnatiLaserTerminal());
            Assert.True(parser.LoadXML(log));

            Assert.Equal(emergencyStop, parser.IsEmergencyStop());
            Assert.Equal(cycle, parser.IsCycle());
        }

        [Fact]
        public void TodaysAddressAddsOneSeparatorAndTheDate()
        {
            string name = DateTime.Now.ToString("yyyyMMdd") + ".xml";
            // With or without a trailing backslash, exactly one separator lands between folder and
            // file name.
            Assert.Equal(@"\\laser\logs\" + name, AddressSanitizer.Sanitize(@"\\laser\logs"));
            Assert.Equal(@"\\laser\logs\" + name, AddressSanitizer.Sanitize(@"\\laser\logs\"));
        }

    }
}
