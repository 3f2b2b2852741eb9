/*
 * Runs the robot page parsers directly on small texts. ParseStatus turns safety-signal, IO-status
 * and task sections into a machine state, alarm text and running program. ParseRegister reads the
 * numbered register list, and AddressSanitizer builds page URLs from a host. The Page helper wraps
 * the HTML sections the parser looks for, so each case lists only the signal names and IO lines it
 * needs.
 */
using System.Collections.Generic;
using Predator.CNCService.Plugins.State_Machines;
using Xunit;

namespace FanucRobotComponent.Tests
{
    public class ParsingTests
    {
        private static string Page(string signals, string io)
        {
            // In signals each ";" ends a name with " TRUE", so "TP ESTOP;" becomes the line "TP
            // ESTOP TRUE". In io it is a plain line break.
            return "<html><body><pre>SAFETY SIGNALS::\n" + signals.Replace(";", " TRUE\n") + "</pre>\n<pre>IO STATUS::\n" + io.Replace(";", "\n") + "</pre></body></html>";
        }

        [Theory]
        [InlineData("TP ESTOP;Low Air Alarm;", "SO[1] ON;", MachineState.EmergencyStop, null)]
        [InlineData("TP Enable;TP Deadman;", "", MachineState.Alarm, "TP Deadman Switch released")]
        [InlineData("SVOFF Detect;", "SO[1] ON;", MachineState.Alarm, "Servo Detection Off")]
        [InlineData("", "SO[4] ON;SO[1] ON;", MachineState.Alarm, "Battery Alarm")]
        [InlineData("Hand Broken;", "SO[2] ON;", MachineState.Maintenance, null)]
        [InlineData("Fence Open;", "SO[1] ON;", MachineState.SafetyFault, null)]
        [InlineData("", "SO[2] ON;SO[3] ON;SO[1] ON;", MachineState.Paused, null)]
        [InlineData("", "SO[3] ON;SO[1] ON;", MachineState.Alarm, "Fault Led")]
        [InlineData("TP Enable;", "SO[1] ON;", MachineState.Running, null)]
        [InlineData("TP Enable;", "SO[1] OFF;", MachineState.Engineering, null)]
        [InlineData("External ESTOP FALSE\n", "SO[1] OFF;", MachineState.Idle, null)]
        public void SignalsGiveTheStateOfTheFirstRuleThatMatches(string signals, string io, MachineState state, string alarm)
        {
            // Rows are checked in rule order. TP ESTOP beats Low Air Alarm and leaves no alarm
            // text. SO[4] gives "Battery Alarm", SO[3] alone "Fault Led", and SO[2] with SO[3]
            // Paused. TP Enable gives Running with SO[1] on and Engineering with it off. A signal
            // already FALSE leaves Idle.
            ParsedRobotStatus status = FanucRobotDevice.ParseStatus(Page(signals, io), StatusPreferences.All);
            Assert.Equal(state, status.State);
            Assert.Equal(alarm, status.AlarmMessage);
        }

        [Fact]
        public void AStateWhosePreferenceIsOffFallsThroughAndAPageWithoutSignalsIsOffline()
        {
            // Only Cycle is on, so the e-stop rule is skipped and SO[1] ON gives Running.
            var noEStop = new StatusPreferences { Cycle = true };
            Assert.Equal(MachineState.Running, FanucRobotDevice.ParseStatus(Page("TP ESTOP;Low Air Alarm;", "SO[1] ON;"), noEStop).State);
            // A page without a SAFETY SIGNALS section is Offline, and so is text that is not HTML
            // at all.
            Assert.Equal(MachineState.Offline, FanucRobotDevice.ParseStatus("<html><pre>VERSION INFORMATION::\nV1</pre></html>", StatusPreferences.All).State);
            Assert.Equal(MachineState.Offline, FanucRobotDevice.ParseStatus("robot busy", StatusPreferences.All).State);
        }

        [Fact]
        public void TheProgramIsTheFirstTaskNotAbortedNorBackgroundAndMayBeTheLast()
        {
            string tasks = "<pre>TASK STATES:\n1 A ABORTED\n a\n b\n Line: 1 Program: A Type: PC\n2 BG RUNNING\n a\n b\n Line: 2 Program: bg_logic Type: PC\n"
                         + "3 MAIN RUNNING\n a\n b\n Line: 33 Program: MAIN Type: PC\n</pre>";
            ParsedRobotStatus status = FanucRobotDevice.ParseStatus(tasks, StatusPreferences.All);
            Assert.True(status.HasActiveProgram);
            Assert.Equal("MAIN", status.CurrentProgram);
            Assert.Equal(33, status.ProgramLineNumber);
            // A PAUSED task does not count as an active program.
            Assert.False(FanucRobotDevice.ParseStatus("<pre>TASK STATES:\n1 A PAUSED\n a\n b\n Line: 1 Program: A Type: TP\n</pre>", StatusPreferences.All).HasActiveProgram);
            // Task 1 has only one detail line before task 3 starts, and MAIN's "Line: ---" becomes
            // 0.
            status = FanucRobotDevice.ParseStatus("<pre>TASK STATES:\n1 A PAUSED\n a\n3 MAIN RUNNING\n a\n b\n Line: --- Program: MAIN Type: PC\n</pre>"
                                          + "<pre>IO STATUS::\nSO[1] ON\n</pre>", StatusPreferences.All);
            Assert.Equal(MachineState.Running, status.State);
            Assert.Equal("MAIN", status.CurrentProgram);
            Assert.Equal(0, status.ProgramLineNumber);
        }

        [Fact]
        public void ANewSectionReplacesTheSignalsIOAndProgramOfTheLastOne()
        {
            // Each section setter updates State and the program at once, so replacing one section
            // is enough to change the outcome.
            var status = new ParsedRobotStatus(StatusPreferences.All);
            status.SafetySignalsSection = "SAFETY SIGNALS::\nTP ESTOP TRUE\n";
            status.IOStatusInformationSection = "IO STATUS::\nSO[1] ON\n";
            status.ProgramStatusInformationSection = "TASK STATES:\n1 MAIN RUNNING\n a\n b\n Line: 12 Program: MAIN Type: PC\n";
            Assert.Equal(MachineState.EmergencyStop, status.State);
            status.SafetySignalsSection = "SAFETY SIGNALS::\nTP ESTOP FALSE\n";
            Assert.Equal(MachineState.Running, status.State);
            status.IOStatusInformationSection = "IO STATUS::\nSO[1] OFF\n";
            Assert.Equal(MachineState.Idle, status.State);
            status.ProgramStatusInformationSection = "TASK STATES:\n1 MAIN ABORTED\n a\n b\n Line: 12 Program: MAIN Type: PC\n";
            Assert.False(status.HasActiveProgram);
        }

        [Fact]
        public void RegistersAreNumberedFromOneInPageOrderAndAPageWithoutThemFails()
        {
            // Index 0 is empty so register n sits at index n. The blank line and quoted comments
            // are skipped, and values stay as text.
            var registers = FanucRobotDevice.ParseRegister("<pre>REGISTERS\n [1] = 5 'a'\n\n [2] = -2.5 ''\nEND</pre>");
            Assert.True(registers.Item1);
            Assert.Equal(new List<string> { "", "5", "-2.5" }, registers.Item2);
            // Item1 is false without a <pre> block, or when the block holds a single line.
            Assert.False(FanucRobotDevice.ParseRegister("<html>no registers</html>").Item1);
            Assert.False(FanucRobotDevice.ParseRegister("<pre>only one line</pre>").Item1);
        }

        [Fact]
        public void TheHostBecomesThePageAddress()
        {
            Assert.Equal("http://127.0.0.1:8080/MD/SUMMARY.DG", AddressSanitizer.SanitizeStatusAddress("127.0.0.1:8080/"));
            Assert.Equal("http://robot/MD/NUMREG.VA", AddressSanitizer.SanitizeRegisterAddress("http://robot\\"));
            Assert.Equal(string.Empty, AddressSanitizer.SanitizeStatusAddress(" "));
        }
    }
}
