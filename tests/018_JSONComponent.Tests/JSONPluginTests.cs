/*
 * Each test copies machine.json from the test binaries into a fresh temp folder. It points the
 * JSON plug-in at that file, either as a path or through an HTTP process serving the folder, and
 * compares the recorded messages and errors. Settings fills one tag per given JSONPath; a null
 * path leaves its slot disabled. Each tag's output is "T" plus the slot index, and a threshold
 * reads the spindle load. Poll leaves the terminal running and returns it, so tests can change the
 * source mid-run and then call Disconnect themselves.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using JSONComponent.JSONVersion;
using Predator.CNCService.Plugins;
using Predator.GUI;
using TestSupport;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace JSONComponent.Tests
{
    public class JSONPluginTests : IDisposable
    {
        private static readonly string Here = AppDomain.CurrentDomain.BaseDirectory;
        /// <summary>
        /// A GUID-named folder per test instance keeps the copied file separate, since some tests
        /// move or overwrite it.
        /// </summary>
        private readonly string m_Folder = Path.Combine(Path.GetTempPath(), "json018-" + Guid.NewGuid().ToString("N"));
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly TerminalRecorder m_Run = new TerminalRecorder();

        public JSONPluginTests()
        {
            Directory.CreateDirectory(m_Folder);
            File.Copy(Path.Combine(Here, "machine.json"), Path.Combine(m_Folder, "machine.json"));
        }

        public void Dispose()
        {
            Directory.Delete(m_Folder, true);
        }

        private static DeviceConfig Settings(string address, params string[] tagPaths)
        {
            var config = new DeviceConfig();
            var json = new JSONConfiguration(ref config) { ResourceLocation = address };
            json.PollTimers.PollSpeed = 1;
            json.ConnectionStatus.EnableNoResponse = true;
            json.ConnectionStatus.StartNoResponse = "off";
            json.ConnectionStatus.EnableErrorResponse = true;
            json.ConnectionStatus.StartErrorResponse = "read error";
            for (int i = 0; i < tagPaths.Length; i++)
            {
                // The index in "T" + i is the slot number, so a disabled slot leaves a gap in the
                // numbering instead of shifting later tags.
                json.TagConfiguration[(uint)i].Enabled = tagPaths[i] != null;
                json.TagConfiguration[(uint)i].Tag = tagPaths[i];
                json.TagConfiguration[(uint)i].Start = "T" + i + " \\Value";
            }
            json.ThresholdTagConfiguration[0].Enabled = true;
            json.ThresholdTagConfiguration[0].Output = "Load \\Value";
            json.ThresholdTagConfiguration[0].Tag = "$.machine.spindle.load";
            return config;
        }

        /// <summary>Polls the factory's terminal until <paramref name="expected"/> messages came (5 s at most).</summary>
        private ITerminal Poll(DeviceConfig settings, bool enterprise, int expected)
        {
            // There is no Stop here; the caller keeps polling as long as it needs and ends with
            // Disconnect.
            m_Run.Start(m_Factory, settings, enterprise).WaitFor(expected);
            return m_Run.Terminal;
        }

        [Fact]
        public void PollOverHttpReportsTagsAndTheThreshold()
        {
            using (var device = new HttpDeviceProcess(m_Folder))
            {
                // Three messages means both tags and the threshold were read. Disconnect runs
                // inside the using block, before the HTTP process ends.
                ITerminal terminal = Poll(Settings("http://127.0.0.1:" + device.Port + "/machine.json", "$.machine.status", "$.machine.program"), true, 3);
                Assert.True(terminal.Disconnect());
            }
            Assert.Equal(new[] { "T0 RUNNING", "T1 O1234", "Load 42.5" }, m_Run.Messages);
            Assert.Empty(m_Run.Errors);
        }

        [Fact]
        public void PollFromAFileAndAMissingFileIsTheOffState()
        {
            string file = Path.Combine(m_Folder, "machine.json");
            // The two messages are tag 0 and the threshold. After the file is moved away, the next
            // read gives "off", the no-response text, and the terminal stops responding.
            ITerminal terminal = Poll(Settings(file, "$.machine.status"), true, 2);
            Assert.True(terminal.isResponding());
            File.Move(file, file + ".gone");
            m_Run.WaitFor(3);
            Assert.False(terminal.isResponding());
            Assert.True(terminal.Disconnect());
            Assert.Equal(new[] { "T0 RUNNING", "Load 42.5", "off" }, m_Run.Messages);
        }

        [Fact]
        public void JSONPathSelectsTheFirstMatchingNodeAndTheFirstNumberForAThreshold()
        {
            DeviceConfig settings = Settings(Path.Combine(m_Folder, "machine.json"),
                                             "$.alarms[*].text", "$.alarms[?(@.code > 200)].text", "$.[bad", "$.nothing");
            new JSONConfiguration(ref settings).ThresholdTagConfiguration[0].Tag = "$.axes[*].load";
            Assert.True(Poll(settings, true, 3).Disconnect());
            Assert.Equal(new[] { "T0 Door open", "T1 Low oil", "Load 12" }, m_Run.Messages);
            Assert.Empty(m_Run.Errors);
        }

        [Fact]
        public void WithoutEnterpriseOnlyTenTagsArePolledAndTheRestAreLogged()
        {
            // Slots 0, 10 and 11 hold the status path and the rest stay null, so they are
            // disabled. Without enterprise only T0 is reported, and the logged errors name slot 11
            // and threshold 0.
            var tags = new string[12];
            tags[0] = tags[10] = tags[11] = "$.machine.status";
            Assert.True(Poll(Settings(Path.Combine(m_Folder, "machine.json"), tags), false, 1).Disconnect());
            Assert.Equal(new[] { "T0 RUNNING" }, m_Run.Messages);
            Assert.Equal(new[] { "Enterprise feature enabled on non-enterprise install: Tag: '11' - $.machine.status",
                                 "Enterprise feature enabled on non-enterprise install: Threshold Tag: '0' - $.machine.spindle.load" }, m_Run.Errors);
        }

        [Fact]
        public void BadOrNullJSONIsAReadError()
        {
            string file = Path.Combine(m_Folder, "machine.json");
            // Truncated JSON gives the first failure. The file is then replaced with "null", and
            // the test waits for a second error line.
            File.WriteAllText(file, "{ \"machine\": ");
            ITerminal terminal = Poll(Settings(file, "$.machine.status"), true, 1);
            File.WriteAllText(file, "null");
            m_Run.Wait(() => m_Run.Errors.Count >= 2, 5000);
            Assert.True(terminal.Disconnect());
            // Both failed reads leave a single "read error" in Messages.
            Assert.Equal(new[] { "read error" }, m_Run.Messages);
            Assert.StartsWith("Exception during XML document load", m_Run.Errors[0]);
            Assert.Equal("Downloaded content [null] was parsed by JSON parser into a Null JSON document: ", m_Run.Errors[1]);
        }

        [Fact]
        public void ASourceThatNeverAnswersIsAReadError()
        {
            // Port 0 lets the system choose a free port. The listener is started but nothing ever
            // accepts or answers, so the HTTP request gets no reply.
            var silent = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0);
            silent.Start();
            DeviceConfig settings = Settings("http://127.0.0.1:" + ((System.Net.IPEndPoint)silent.LocalEndpoint).Port + "/machine.json");
            // Timeout is lowered to 1 so that the unanswered request ends in the read error that
            // WaitFor(1, 10000) waits for.
            new JSONConfiguration(ref settings).PollTimers.Timeout = 1;
            m_Run.Start(m_Factory, settings, true).WaitFor(1, 10000);
            Assert.True(m_Run.Terminal.Disconnect());
            silent.Stop();
            Assert.Equal(new[] { "read error" }, m_Run.Messages);
        }

        [Fact]
        public void ConfigControlSavesTheAddressAndShowsTwoPagesWithoutEnterprise()
        {
            DeviceConfig settings = Settings("http://127.0.0.1/old.json");
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, false));
                // Loaded as a non-enterprise install, the control shows two tab pages.
                Assert.Equal(2, Descendants(ui.Control).OfType<TabControl>().Single().TabPages.Count);
                PingAddressBox address = Descendants(ui.Control).OfType<PingAddressBox>().Single();
                Assert.Equal("http://127.0.0.1/old.json", address.Text);
                address.Text = "/var/data/machine.json";
                Assert.True(ui.Config.IsSettingsValid());
            }
            // Even with null passed, FinalConfiguration returns a config that holds the edited
            // address.
            Assert.Equal("/var/data/machine.json", ui.Config.FinalConfiguration(null).GetString("Address", null));
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            Assert.False(string.IsNullOrEmpty(PluginAssert.Describes(m_Factory, "JSON").Details));
        }

    }
}
