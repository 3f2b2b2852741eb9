/*
 * Exercises the Qualador plug-in at three levels. Through the host, each test sets
 * QUALADOR_VARIABLES to its own temp file and moves the current directory to the component folder,
 * so the terminal's helper answers from whatever WriteVariables last wrote. Directly,
 * QualadorDevice is fed a TableSocket that answers each variable request from a space-separated
 * table, which checks state, alarm, override and PLC bit decoding. ProtocolVersionResponse is
 * checked on raw handshake replies, and EPSProcess is checked to keep its child running while the
 * child writes more than a pipe holds.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using Predator.Net;
using TestSupport;
using Xunit;

namespace PelveZo.Tests
{
    /// <summary>
    /// The plug-in as the host joins it: its terminal starts plugin\qualador\EPS\eps.exe under the current directory
    /// (032_PelveZo, where it links to stubs/QualadorEps), which answers from the variables file each test writes.
    /// </summary>
    public class QualadorPluginTests : IDisposable
    {
        /// <summary>
        /// Five levels up from the build output is the folder holding sample-settings.xml and the
        /// helper path, which the terminal resolves relative to the current directory.
        /// </summary>
        private static readonly string PartFolder = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../032_PelveZo"));
        /// <summary>
        /// The counter is static and shared across test instances. Interlocked.Increment gives each
        /// Settings call a distinct port above 40600, so terminals in one run never reuse a port.
        /// </summary>
        private static int s_Port = 40600;
        /// <summary>
        /// GetTempFileName creates the empty file immediately, and Dispose deletes it after each
        /// test.
        /// </summary>
        private readonly string m_Variables = Path.GetTempFileName();
        private readonly IPluginFactory m_Factory = new PluginFactory();
        private readonly TerminalRecorder m_Run = new TerminalRecorder();

        public QualadorPluginTests()
        {
            Environment.SetEnvironmentVariable("QUALADOR_VARIABLES", m_Variables);
            // The current directory is process-wide, so the test that moves it away relies on the
            // next constructor setting it back.
            Directory.SetCurrentDirectory(PartFolder);
        }

        public void Dispose()
        {
            File.Delete(m_Variables);
        }

        private static DeviceConfig Settings()
        {
            var config = DeviceConfig.Load(Path.Combine(PartFolder, "sample-settings.xml"));
            config.SetUInt("MachinePort", (uint)Interlocked.Increment(ref s_Port));
            return config;
        }

        private void WriteVariables(string variables)
        {
            // Entries are written space-separated and stored one per line; for example, 'A=1 B=2'
            // becomes 'A=1\nB=2'. Names and values therefore must not contain spaces.
            File.WriteAllText(m_Variables, variables.Replace(' ', '\n'));
        }

        /// <summary>Connects the factory's terminal, waits for <paramref name="expected"/> messages (10 s at most) and disconnects.</summary>
        private ITerminal Poll(int expected, Action whilePolling = null)
        {
            // Settings is called again here, so each Poll gets a fresh port.
            ITerminal terminal = m_Run.Start(m_Factory, Settings()).Terminal;
            try
            {
                // whilePolling runs after Start and before the final wait, so a test can swap the
                // variables mid-run. The finally block stops the terminal even if the callback
                // throws.
                if (whilePolling != null) whilePolling();
                m_Run.WaitFor(expected, 10000);
            }
            finally
            {
                m_Run.Stop();
            }
            return terminal;
        }

        [Fact]
        public void PollReportsStateDigitalIOOverridesThenAnAlarm()
        {
            // The first table yields six messages: cycle start, door open, coolant off and three
            // overrides. The callback waits for those six before writing a table with
            // ZZERCODE=1203, which raises the alarm.
            WriteVariables("ZZSTATOTAS[0]=1 0U=2 OE=0 ZZERCODE=0 2E=0 1E=41040 BE=160 GGNUMSERIE=Z1 GGPA[1].0=1 GGPA[2].3=0");
            Poll(7, () =>
            {
                m_Run.WaitFor(6, 10000);
                WriteVariables("ZZSTATOTAS[0]=1 0U=2 ZZERCODE=1203 2E=0");
            });
            // 'Cycle end' and 'Alarm: CNC Alarm' arrive joined with no separator, as a single
            // seventh message.
            Assert.Equal(new[] { "Cycle start", "Door open", "Coolant off", "Feed override: 50%", "Rapid override: 100%",
                                 "Spindle override: 100%", "Cycle endAlarm: CNC Alarm" }, m_Run.Messages.Take(7));
        }

        [Theory]
        [InlineData(false)]
        [InlineData(true)]
        public void HelperNotReachableOrControllerSilentIsNotResponding(bool helperThere)
        {
            // When the directory is moved to the temp folder, the helper's relative path no longer
            // resolves. When it stays, the deleted variables file gives the helper nothing to
            // answer.
            if (!helperThere) Directory.SetCurrentDirectory(Path.GetTempPath());
            File.Delete(m_Variables);
            ITerminal terminal = Poll(1);
            // Single fails if a second message arrived before Stop, so the not-responding text
            // must not repeat on every poll.
            Assert.Equal("Qualador not responding", m_Run.Messages.Single());
            Assert.False(terminal.isResponding());
        }

        [Fact]
        public void ConfigControlEditsAndSavesTheSettings()
        {
            DeviceConfig settings = Settings();
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, false));
                Control control = ui.Control;
                Assert.Equal("127.0.0.1", control.Controls.Find("MachineIPTextBox", true).Single().Text);
                control.Controls.Find("MachineIPTextBox", true).Single().Text = "localhost";
                ((NumericUpDown)control.Controls.Find("PortNumericUpDown", true).Single()).Value = 4062;
                Assert.True(ui.Config.IsSettingsValid());
            }
            DeviceConfig saved = ui.Config.FinalConfiguration(settings);
            Assert.Equal("localhost", saved.GetString("MachineIP", null));
            Assert.Equal(4062u, saved.GetUInt("MachinePort", 0, 0, uint.MaxValue));
            Assert.True(ui.Changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            PluginAssert.Describes(m_Factory, "Qualador");
        }

        /// <summary>
        /// A reply is valid only with five pipe-separated fields, where the first is 1 and the
        /// third is PROTOCOL VERSION. The version is the second field, and any invalid reply gives
        /// an empty version. The first case shows that a trailing newline is accepted.
        /// </summary>
        [Theory]
        [InlineData("1|7.2|PROTOCOL VERSION|0|0\n", "7.2")]
        [InlineData("", "")]
        [InlineData("1|7.2|PROTOCOL VERSION|0", "")]
        [InlineData("2|7.2|PROTOCOL VERSION|0|0", "")]
        [InlineData("1|7.2|VERSION|0|0", "")]
        public void HandshakeNeedsFiveFieldsOneAndProtocolVersion(string reply, string version)
        {
            var response = new ProtocolVersionResponse(reply);
            // isVersionValid must be true exactly when a non-empty version is expected.
            Assert.Equal(version != "", response.isVersionValid);
            Assert.Equal(version, response.ProtocolVersion);
        }

        /// <summary>A controller link that answers each variable request from a table ("-1|3|" for every one when silent).</summary>
        private class TableSocket : IPredatorSocket
        {
            /// <summary>
            /// Maps each variable name to its value. An entry named silent turns every reply into
            /// an error reply.
            /// </summary>
            private readonly Dictionary<string, string> m_Values;
            /// <summary>
            /// Holds the variable named by the last SendMessage, so each ListenForMessage answers
            /// the most recent request.
            /// </summary>
            private string m_Variable;

            public TableSocket(string variables)
            {
                // Splits 'A=1 B=2' into A to 1 and B to 2, dropping empty pieces from doubled
                // spaces. A repeated name throws in ToDictionary, and an entry without '=' throws
                // on index 1.
                m_Values = variables.Split(' ').Where(v => v != "").ToDictionary(v => v.Split('=')[0], v => v.Split('=')[1]);
            }

            public bool Connected { get { return true; } }
            public void BuildSocket(string ipAddress, uint port) { }
            public void Connect(TimeSpan timeout) { }
            public void Disconnect(bool reuseSocket) { }

            public bool SendMessage(string message)
            {
                // The requested variable name is the second pipe-separated field of the outgoing
                // message.
                m_Variable = message.Split('|')[1];
                return true;
            }

            public string ListenForMessage()
            {
                string value;
                if (m_Values.ContainsKey("silent")) return "-1|3|";
                // A known variable answers '2|value|', and an unknown one answers with an empty
                // value, '2||'.
                return "2|" + (m_Values.TryGetValue(m_Variable, out value) ? value : "") + "|";
            }
        }

        /// <summary>
        /// These cases give this priority: silence gives Invalid_Read, 2E=1 gives Emergency_Stop
        /// even with ZZERCODE set, any other non-zero 2E gives a CNC alarm with ZZERCODE if present
        /// and otherwise a PLC alarm numbered by 2E. Failing those, ZZSTATOTAS[0] picks the mode,
        /// with 0U refining 1 and OE refining 6. A mode that does not parse is Not_Ready.
        /// </summary>
        [Theory]
        [InlineData("ZZSTATOTAS[0]=1 0U=2", MachineState.Cycling, null)]
        [InlineData("ZZSTATOTAS[0]=1 0U=0", MachineState.Jogging, null)]
        [InlineData("ZZSTATOTAS[0]=3", MachineState.Jogging, null)]
        [InlineData("ZZSTATOTAS[0]=4", MachineState.Edit, null)]
        [InlineData("ZZSTATOTAS[0]=5", MachineState.Paused, null)]
        [InlineData("ZZSTATOTAS[0]=10", MachineState.Axes_In_Motion, null)]
        [InlineData("ZZSTATOTAS[0]=6 OE=160", MachineState.Feed_Hold, null)]
        [InlineData("ZZSTATOTAS[0]=6 OE=32", MachineState.Single_Block, null)]
        [InlineData("ZZSTATOTAS[0]=6", MachineState.UserDefined, null)]
        [InlineData("ZZSTATOTAS[0]=8", MachineState.Not_Ready, null)]
        [InlineData("ZZSTATOTAS[0]=x", MachineState.Not_Ready, null)]
        [InlineData("ZZSTATOTAS[0]=1 0U=2 2E=1 ZZERCODE=5", MachineState.Emergency_Stop, null)]
        [InlineData("ZZSTATOTAS[0]=1 0U=2 2E=7 ZZERCODE=5", MachineState.Alarm, "CNC Alarm 5")]
        [InlineData("ZZSTATOTAS[0]=1 0U=2 2E=7", MachineState.Alarm, "PLC Alarm 7")]
        [InlineData("silent=1", MachineState.Invalid_Read, null)]
        public void StateFollowsNoResponseEmergencyAlarmsThenModeAndSignals(string variables, MachineState expected, string alarmText)
        {
            IAlarm alarm;
            Assert.Equal(expected, new QualadorDevice(new TableSocket(variables)).GetMachineState(out alarm));
            // The alarm is compared as its message and number joined by a space, for example 'CNC
            // Alarm 5'. Every non-alarm state must come with a null alarm.
            Assert.Equal(alarmText, alarm == null ? null : alarm.Message + " " + alarm.Number);
        }

        /// <summary>
        /// A raw 0 reads as 100 percent, while values that are empty or do not parse give 0 for all
        /// three overrides.
        /// </summary>
        [Theory]
        [InlineData("1E=41040 BE=160", 100, 50, 100)]
        [InlineData("1E=0 BE=0", 100, 100, 100)]
        [InlineData("1E=x BE=", 0, 0, 0)]
        public void OverridesScaleTheirByteAndReadZeroAsFull(string variables, int spindle, int feed, int rapid)
        {
            var device = new QualadorDevice(new TableSocket(variables));
            Assert.Equal(new[] { spindle, feed, rapid }, new[] { device.GetSpindleOverride(), device.GetFeedRateOverride(), device.GetRapidOverride() });
        }

        [Fact]
        public void DigitalIOBitIsTheNamedPLCBit()
        {
            // GGPA[3].4 and GGPA[3].5 answer 1 and 0, and GGPA[3].6 is absent from the table, so
            // it must read false.
            var device = new QualadorDevice(new TableSocket("GGNUMSERIE=Z1 GGPA[3].4=1 GGPA[3].5=0"));
            Assert.Equal(new[] { true, false, false }, new[] { device.GetBitFromPLCAddress(3, 4), device.GetBitFromPLCAddress(3, 5), device.GetBitFromPLCAddress(3, 6) });
        }

        [Fact]
        public void BridgeWritingMoreThanAPipeHoldsRunsToItsEnd()
        {
            // /bin/sh runs the INI file it is given: 200 KB of lines on stdout and on stderr, then it writes <INI>.done.
            string script = Path.GetTempFileName();
            File.WriteAllText(script, "yes | head -c 200000; yes | head -c 200000 >&2; touch \"$0.done\"\n");
            // The bridge runs /bin/sh with the script as its INI path, so starting the bridge runs
            // the script.
            var bridge = new EPS.EPSProcess { EPSExecutablePath = "/bin/sh", ConfigINIPath = script };
            Assert.True(bridge.Start());
            // Checks up to 50 times at 100 ms, about five seconds, for the marker. If the bridge
            // stopped draining stdout or stderr, the script would block on a full pipe and never
            // create the marker.
            for (int i = 0; i < 50 && !File.Exists(script + ".done"); i++) Thread.Sleep(100);
            bool done = File.Exists(script + ".done");
            // Stop and file deletion run before the assert, so the temp files are removed even
            // when the test fails.
            bridge.Stop();
            File.Delete(script);
            File.Delete(script + ".done");
            Assert.True(done);
        }
    }
}
