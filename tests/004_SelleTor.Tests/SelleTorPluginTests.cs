/*
 * Tests the Teldazo machine plug-in against an HTTP device process that serves files from a
 * temporary folder. TeldazoDevice004 is the class fixture: one folder and one device process for
 * all tests of the class, removed after them. Each test writes status.xml under its own file name,
 * with text swapped to set a state, message or program, and polls that address. Settings enables
 * every state, counter, rate and one program override, so the recorded messages show what each
 * poll reported. Other tests cover recovery from a missing status, enterprise gating, the
 * configuration control and the XML parser.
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

namespace SelleTor.Tests
{
    /// <summary>stubs/HttpDevice serving a folder of its own.</summary>
    public class TeldazoDevice004 : IDisposable
    {
        public static readonly string Here = AppDomain.CurrentDomain.BaseDirectory;
        /// <summary>
        /// The folder is created as the fixture is built, before the device process is started on
        /// it.
        /// </summary>
        public readonly string Folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "teldazo004-" + Guid.NewGuid().ToString("N"))).FullName;
        private readonly HttpDeviceProcess m_Device;

        public TeldazoDevice004()
        {
            m_Device = new HttpDeviceProcess(Folder);
        }

        /// <summary>Serves the test's status.xml with each (old, new) pair replaced; returns the address without scheme.</summary>
        public string Serve(string name, params string[] replacements)
        {
            // Writing the same name again changes what the device serves from then on; the
            // recovery and override tests rely on this.
            File.WriteAllText(Path.Combine(Folder, name), HttpDeviceProcess.Edit(Path.Combine(Here, "status.xml"), replacements));
            return "127.0.0.1:" + m_Device.Port + "/" + name;
        }

        public void Dispose()
        {
            m_Device.Dispose();
            Directory.Delete(Folder, true);
        }
    }

    /// <summary>
    /// xUnit creates the fixture once and hands it to every test's constructor. The tests serve
    /// distinct file names, so they do not change each other's status.
    /// </summary>
    public class SelleTorPluginTests : IClassFixture<TeldazoDevice004>
    {
        private readonly TeldazoDevice004 m_Device;
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly TerminalRecorder m_Run = new TerminalRecorder(TerminalRecorder.Trimmed);

        public SelleTorPluginTests(TeldazoDevice004 device)
        {
            m_Device = device;
        }

        private static DeviceConfig Settings(string address)
        {
            var config = new DeviceConfig();
            var teldazo = new TeldazoMachineConfig(config) { Address = address };
            teldazo.PollTimers.PollSpeed = 1;
            teldazo.PollTimers.Timeout = 2;
            teldazo.ConnectionStatus.EnableNoResponse = true;
            teldazo.ConnectionStatus.StartNoResponse = "not responding";
            // The trailing space keeps this end message apart from the state text after it; the
            // recovery test expects "responding again cycle BRACKET.NC" as one message.
            teldazo.ConnectionStatus.EndNoResponse = "responding again ";
            teldazo.ConnectionStatus.EnableErrorResponse = true;
            teldazo.ConnectionStatus.StartErrorResponse = "controller error";
            var status = teldazo.MachineStatus;
            // The chained assignment turns all six states on.
            status.EnableCycle = status.EnableIdle = status.EnableEmergencyStop = status.EnableManual = status.EnableAlarm = status.EnableOverride = true;
            status.StartCycle = "cycle \\ProgramName";
            status.StartIdle = "idle";
            status.StartEmergencyStop = "e-stop";
            status.StartManual = "manual";
            status.StartAlarm = "alarm \\Value";
            status.StartOverride = "override";
            teldazo.Counters.EnableProgramNumber = teldazo.Counters.EnableToolNumber = true;
            teldazo.Counters.StartProgramNumber = "program \\Value";
            teldazo.Counters.StartToolNumber = "tool \\Value";
            var rates = teldazo.SpindleFeedRapid;
            rates.SpindleEnable = rates.FeedRateEnable = rates.SpindleLoadEnable = true;
            rates.FeedRateOverrideEnable = rates.SpindleOverrideEnable = rates.RapidOverrideEnable = true;
            rates.SpindleOutput = "spindle \\Value";
            rates.FeedRateOutput = "feed \\Value";
            rates.SpindleLoadOutput = "load \\Value";
            rates.StartFeedRateOverride = "feed override \\Value";
            rates.StartSpindleOverride = "spindle override \\Value";
            rates.StartRapidOverride = "rapid override \\Value";
            // Entry 0 names the program that becomes an override; the non-enterprise run logs it
            // as '0' - WARMUP.NC.
            teldazo.ProgramOverride.Entries[0].Enabled = true;
            teldazo.ProgramOverride.Entries[0].Name = "WARMUP.NC";
            teldazo.ProgramOverride.Entries[0].Start = "warm-up \\Value";
            return config;
        }

        /// <summary>Polls the factory's terminal until <paramref name="expected"/> messages came (5 s at most); blank messages are left out.</summary>
        private ITerminal Poll(DeviceConfig settings, bool enterprise, int expected)
        {
            m_Run.Start(m_Factory, settings, enterprise).WaitFor(expected);
            return m_Run.Terminal;
        }

        [Fact]
        public void RunReportsCycleProgramToolRatesAndOverrides()
        {
            ITerminal terminal = Poll(Settings(m_Device.Serve("run.xml")), true, 9);

            Assert.True(terminal.isResponding());
            Assert.True(terminal.Disconnect());
            // A running machine gives nine messages in this order: state, program, the three
            // overrides, tool, feed, spindle speed and load.
            Assert.Equal(new[] { "cycle BRACKET.NC", "program BRACKET.NC", "feed override 100", "rapid override 50", "spindle override 110",
                                 "tool T12", "feed 1200", "spindle 8000", "load 35" }, m_Run.Messages.Take(9));
            // The machine information is the only logged entry: nine "Name: [value]" lines, each
            // ending in CRLF.
            Assert.Equal("Machine Serial: [TZ-1001]\r\nModal Functions: [G1, G90, G17]\r\nAxes Count: [3]\r\nConfiguration Version: [3.2]\r\n" +
                         "HMI Version: [5.1]\r\nCNC Version: [7.4]\r\nMaster Version: [2.0]\r\nInterpolator Version: [1.9]\r\nG63 Version: [1.0]\r\n",
                         m_Run.Errors.Single());
        }

        [Theory]
        [InlineData("WAIT", "idle")]
        [InlineData("STOP", "e-stop")]
        [InlineData("manual", "manual")]
        [InlineData("ERROR", "controller error")]
        public void OtherStatesReportTheirStateAndProgramOnly(string state, string expected)
        {
            // Only the state element changes; the run waits for two messages and disconnects.
            Poll(Settings(m_Device.Serve(state + ".xml", "<state>RUN</state>", "<state>" + state + "</state>")), true, 2).Disconnect();

            // The pause lets any late message arrive before the whole list is compared, which
            // shows these states report neither tool nor rates.
            Thread.Sleep(1500);
            Assert.Equal(new[] { expected, "program BRACKET.NC" }, m_Run.Messages);
        }

        [Fact]
        public void ErrorMessageIsAnAlarmOverTheStateAndNeedsANumericCode()
        {
            const string info = "<message level=\"INFO\" code=\"100\">Door closed</message>";
            // An ERROR message in place of the INFO one turns the state into an alarm carrying the
            // message text.
            Poll(Settings(m_Device.Serve("alarm.xml", info, "<message level=\"ERROR\" code=\"4711\">Spindle overheated</message>")), true, 2).Disconnect();
            Assert.Equal(new[] { "alarm Spindle overheated", "program BRACKET.NC" }, m_Run.Messages);

            // The recorder is reused for the second run, so the first run's messages are cleared.
            m_Run.Messages.Clear();
            // A code that is not a number makes the poll fail: no message at all, only the polling
            // error.
            Poll(Settings(m_Device.Serve("badcode.xml", info, "<message level=\"ERROR\" code=\"E1\">Spindle overheated</message>")), true, 1).Disconnect();
            Assert.Empty(m_Run.Messages);
            Assert.Contains(m_Run.Errors, e => e.StartsWith("An error developed while polling the machine."));
        }

        [Fact]
        public void MissingStateTagIsAControllerError()
        {
            // The state element is replaced by nothing, so the document has no state.
            Poll(Settings(m_Device.Serve("nostate.xml", "<state>RUN</state>", "")), true, 2).Disconnect();

            Assert.Equal(new[] { "controller error", "program BRACKET.NC" }, m_Run.Messages.Take(2));
            Assert.Contains("Error trying to read Teldazo State. XML lacks state tag", m_Run.Errors);
        }

        [Fact]
        public void StatusGoneAfterAGoodPollIsNotRespondingOnceUntilItIsBack()
        {
            ITerminal terminal = Poll(Settings(m_Device.Serve("gone.xml")), true, 9);
            // The status disappears after the nine messages of a good poll.
            File.Delete(Path.Combine(m_Device.Folder, "gone.xml"));

            // The tenth message is no-response, and the terminal reports not responding.
            Assert.Equal("not responding", m_Run.WaitFor(10)[9]);
            Assert.False(terminal.isResponding());
            // Polls go on failing for 1.5 s before the file returns. The single "not responding"
            // asserted below shows that repeated failures do not repeat it.
            Thread.Sleep(1500);
            m_Device.Serve("gone.xml");
            // Recovery gives the end message joined to the cycle state as the eleventh message.
            Assert.Equal("responding again cycle BRACKET.NC", m_Run.WaitFor(11)[10]);
            Assert.True(terminal.isResponding());
            Assert.True(terminal.Disconnect());
            Assert.Single(m_Run.Messages, "not responding");
            Assert.Contains("No longer receiving 'No Response' from machine.", m_Run.Errors);
        }

        [Fact]
        public void MatchingProgramIsAProgramOverrideWithEnterpriseOnly()
        {
            // The program name becomes WARMUP.NC, the name entry 0 watches for.
            string address = m_Device.Serve("warmup.xml", "BRACKET.NC", "WARMUP.NC");
            Poll(Settings(address), true, 3).Disconnect();
            // With enterprise, the state is replaced by the override, followed by the entry's
            // message and the program.
            Assert.Equal(new[] { "override", "warm-up WARMUP.NC", "program WARMUP.NC" }, m_Run.Messages.Take(3));

            m_Run.Messages.Clear();
            Poll(Settings(address), false, 1).Disconnect();
            // Without enterprise, the entry is skipped and logged, and the plain cycle state is
            // reported.
            Assert.Equal("cycle WARMUP.NC", m_Run.Messages.First());
            Assert.Contains("Enterprise feature enabled on non-enterprise install: Program Override: '0' - WARMUP.NC", m_Run.Errors);
        }

        [Fact]
        public void OverrideOfOnePollEndsBeforeTheNextState()
        {
            DeviceConfig settings = Settings(m_Device.Serve("brief.xml", "BRACKET.NC", "WARMUP.NC"));
            // A fresh TeldazoMachineConfig over settings writes the end message into them.
            new TeldazoMachineConfig(settings).ProgramOverride.Entries[0].End = "warm-up done";
            ITerminal terminal = Poll(settings, true, 3);
            // Serving the unedited status ends the override after its one poll.
            m_Device.Serve("brief.xml");
            m_Run.WaitFor(5);
            Assert.True(terminal.Disconnect());
            // Messages 4 and 5: the override's end comes before the next state.
            Assert.Equal(new[] { "warm-up done", "cycle BRACKET.NC" }, m_Run.Messages.Skip(3).Take(2));
        }

        [Fact]
        public void ConfigControlEditsAndSavesTheSettings()
        {
            DeviceConfig settings = Settings("127.0.0.1/status.xml");
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, false));
                TabControl tabs = Descendants(ui.Control).OfType<TabControl>().Single();
                // Loading with false gives four tabs; reloading with true below gives five.
                Assert.Equal(4, tabs.TabPages.Count);

                Descendants(ui.Control).OfType<PingAddressBox>().Single().Text = "10.1.2.3:8080/status.xml";
                // The Start Cycle box is the one whose first data binding is bound to StartCycle.
                TextBox startCycle = Descendants(ui.Control).OfType<TextBox>()
                    .Single(t => t.DataBindings.Count > 0 && t.DataBindings[0].BindingMemberInfo.BindingField == "StartCycle");
                tabs.SelectedIndex = 1;
                startCycle.Text = "cycle running";
                Assert.True(ui.Config.IsSettingsValid());

                Assert.True(ui.Config.LoadConfiguration(settings, true));
                Assert.Equal(5, Descendants(ui.Control).OfType<TabControl>().Single().TabPages.Count);
            }
            DeviceConfig saved = ui.Config.FinalConfiguration(settings);
            Assert.Equal("10.1.2.3:8080/status.xml", saved.GetString("Address", null));
            Assert.Equal("cycle running", saved.GetString("StartCycle", null));
            Assert.True(ui.Changes > 0);
        }

        [Fact]
        public void ParserAnswersEmptyForBadXmlBlankValuesAndNoNamespace()
        {
            var parser = new Parser();
            // The elements are never closed, so loading fails, and the state queries then give
            // false and an empty string.
            Assert.False(parser.LoadDocument("<status><observation>"));
            Assert.False(parser.HasTeldazoState());
            Assert.Equal(string.Empty, parser.TeldazoState());

            // Values are trimmed: " run " reads as run, which converts to TeldazoState.Run, and a
            // speed of only blanks counts as absent.
            Assert.True(parser.LoadDocument("<status><observation><state> run </state><spindle><speed> </speed></spindle></observation></status>"));
            Assert.Equal("run", parser.TeldazoState());
            Assert.Equal(TeldazoState.Run, parser.TeldazoState().ToTeldazoState());
            Assert.False(parser.HasSpindleSpeed());
            Assert.False(parser.HasAlarmMessage());
            // Absent information fields appear as empty brackets.
            Assert.StartsWith("Machine Serial: []\r\nModal Functions: []\r\n", parser.MachineInformation());
        }

    }
}
