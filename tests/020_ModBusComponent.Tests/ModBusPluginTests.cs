/*
 * Tests the ModBus plugin against a local ModbusSlave that is seeded from text lines and can be
 * reseeded while running. Most tests build a DeviceConfig through Settings and Set, start the
 * factory's terminal through a TerminalRecorder, change the slave's data, and check the recorded
 * messages and errors. Other tests drive IPDevice directly to pin register decoding and
 * addressing, or load settings into the configuration form, edit its controls and read back the
 * saved config.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using ModBusComponent.Configuration;
using ModBusComponent.Device;
using Predator.CNCService.Plugins;
using Predator.GUI;
using TestSupport;
using Xunit;

namespace ModBusComponent.Tests
{
    /// <summary>
    /// Each test owns its slave and recorder in using blocks, so both are disposed when the test
    /// ends, even after a failed assertion.
    /// </summary>
    public class ModBusPluginTests
    {
        /// <summary>
        /// Each seed line names a table and a start address, then either values for consecutive
        /// addresses or a format and one value. For example, "coil 0 1 0" sets coil 0 on and coil 1
        /// off, and "input 0 0 1" sets input 1 on.
        /// </summary>
        private const string Seed = @"coil 0 1 0
input 0 0 1
holding 0 word 4660
holding 10 float:ABCD 12.5
holding 20 string MODBUS
holding 30 dword:CDAB 70000
inputreg 0 double:GHEFCDAB 1234.5
inputreg 10 float:DCBA 3.25
";
        /// <summary>
        /// xUnit creates a new class instance for each test, so every test gets its own factory.
        /// </summary>
        private readonly IPluginFactory m_Factory = new PluginFactory();

        /// <summary>Settings for the slave on <paramref name="port"/>: polls every second, one second timeout, no-response texts.</summary>
        private static DeviceConfig Settings(int port, Action<ModBusConfig> entries)
        {
            var config = new DeviceConfig();
            // The ModBusConfig writes into config through the ref, so the DeviceConfig returned
            // below carries every setting made here and in entries.
            var modbus = new ModBusConfig(ref config) { MachineURL = "127.0.0.1", Port = port };
            modbus.PollTimers.PollSpeed = 1;
            modbus.PollTimers.Timeout = 1;
            modbus.ConnectionStatusConfiguration.EnableNoResponse = true;
            modbus.ConnectionStatusConfiguration.StartNoResponse = "no response";
            modbus.ConnectionStatusConfiguration.EndNoResponse = "responding";
            // entries runs after the defaults above, so a test can override any of them.
            entries(modbus);
            return config;
        }

        /// <summary>
        /// Turns an entry on and sets its address, output texts and read type; end defaults to
        /// empty and the read type to Word.
        /// </summary>
        private static void Set(ModBusEntryConfig entry, uint address, string start, string end = "", ReadType readType = ReadType.Word)
        {
            entry.Enabled = true;
            entry.Address = address;
            entry.Start = start;
            entry.End = end;
            entry.ReadType = readType;
        }

        /// <summary>The factory's terminal, loaded and connected as the host does; disconnected on Dispose.</summary>
        private TerminalRecorder Start(DeviceConfig settings, bool enterprise = true)
        {
            // enterprise defaults to true; only the ten-entry test passes false.
            return new TerminalRecorder().Start(m_Factory, settings, enterprise);
        }

        [Fact]
        public void PollReportsBitsOnChangeAndRegistersInEachFormatScaled()
        {
            using (var slave = new ModbusSlave(Seed))
            using (var run = Start(Settings(slave.Port, m =>
            {
                Set(m.Coils[0], 0, "Coil 0 on", "Coil 0 off");
                Set(m.Coils[1], 1, "Coil 1 on", "Coil 1 off");
                Set(m.Inputs[0], 1, "Door open", "Door closed");
                Set(m.HoldingRegisters[0], 0, "Word \\Value (high \\High, low \\Low) tenths \\ScaledValue(0.1)");
                Set(m.HoldingRegisters[1], 10, "Float \\Value doubled \\ScaledValue(2)", "", ReadType.Float_HL_Reverse);
                Set(m.HoldingRegisters[2], 20, "Program \\Value", "End of \\Value", ReadType.C_String_HL);
                Set(m.HoldingRegisters[3], 30, "Parts \\Value", "", ReadType.Double_Word);
                Set(m.InputRegisters[0], 0, "Double \\Value", "", ReadType.Double_LH);
                Set(m.InputRegisters[1], 10, "Float \\Value", "", ReadType.Float_HL);
            })))
            {
                // "Parts 70000" is the last message of the first poll in the asserted order, so
                // waiting for it means every initial value has been reported.
                run.WaitFor("Parts 70000", 10000);
                // Turns coil 0 off and changes the string, leaving every other value unchanged for
                // the next poll.
                slave.Seed(Seed.Replace("coil 0 1 0", "coil 0 0 0").Replace("string MODBUS", "string O1234"));
                run.WaitFor("End of MODBUSProgram O1234", 10000);

                // Only coil 0 and the string are reported again, so both bits and registers report
                // on change. The word 4660 is 0x1234: high byte 0x12 is 18, low byte 0x34 is 52,
                // and 4660 × 0.1 is 466. The string change gives a single message joining the end
                // text for the old value with the start text for the new one.
                Assert.Equal(new[] { "Coil 0 on", "Coil 1 off", "Door open", "Double 1234.5", "Float 3.25",
                                     "Word 4660 (high 18, low 52) tenths 466", "Float 12.5 doubled 25", "Program MODBUS", "Parts 70000",
                                     "Coil 0 off", "End of MODBUSProgram O1234" }, run.Messages);
                Assert.Empty(run.Errors);
                Assert.True(run.Terminal.isResponding());
            }
        }

        [Fact]
        public void ThresholdRegisterIsReportedWhenItMovesPastItsThreshold()
        {
            // Only one input register is seeded, so the threshold entry is the only source of
            // messages.
            using (var slave = new ModbusSlave("inputreg 20 word 75\n"))
            using (var run = Start(Settings(slave.Port, m =>
            {
                ModBusThresholdEntryConfig entry = m.ThresholdInputRegisters[0];
                entry.Enabled = true;
                entry.Address = 20;
                entry.Threshold = 10;
                entry.Output = "Load \\Value (change \\Delta) half \\ScaledValue(0.5)";
            })))
            {
                // The first read is reported with a change of 0, and 75 × 0.5 gives 37.5.
                run.WaitFor("Load 75 (change 0) half 37.5", 10000);
                // 80 is only 5 away from the reported 75, which is under the threshold of 10.
                slave.Seed("inputreg 20 word 80\n");
                // At one poll per second this leaves time for at least two polls of the value 80,
                // so a report of it would be caught.
                Thread.Sleep(2500);
                slave.Seed("inputreg 20 word 90\n");
                // The change is 15 because it is measured from the last reported value, 75, and
                // not from the unreported 80.
                run.WaitFor("Load 90 (change 15) half 45", 10000);

                // Two messages prove that the value 80 was never reported.
                Assert.Equal(2, run.Messages.Count);
            }
        }

        [Fact]
        public void SettingsLoadedAgainKeepPolling()
        {
            using (var slave = new ModbusSlave(Seed))
            {
                DeviceConfig settings = Settings(slave.Port, m => Set(m.Coils[0], 0, "Coil 0 on"));
                using (var run = Start(settings))
                {
                    run.WaitFor("Coil 0 on", 10000);
                    // Edits the same DeviceConfig through a new wrapper. Coil 0 stays on in the
                    // slave, so the new text can only appear if the reload starts reporting again.
                    Set(new ModBusConfig(ref settings).Coils[0], 0, "Coil A on");
                    Assert.True(run.Terminal.LoadSettings(settings));
                    run.WaitFor("Coil A on", 5000);
                }
            }
        }

        [Fact]
        public void UnitIdIsSentWithEachRequest()
        {
            // The slave is started with "--unit 7", so a request with unit ID 7 reads the seeded
            // data.
            using (var slave = new ModbusSlave(Seed, 0, "--unit 7"))
            {
                // Each run enables the unit ID, sets it to the given id, and configures coil 0.
                Action<ModBusConfig, byte> unit = (m, id) => { m.HasUnitID = true; m.UnitID = id; Set(m.Coils[0], 0, "Coil 0 on"); };
                using (var run = Start(Settings(slave.Port, m => unit(m, 7))))
                {
                    run.WaitFor("Coil 0 on", 10000);
                    // Errors is read under a lock on the list itself.
                    lock (run.Errors) Assert.Contains("Connection has a UnitID of '7'", run.Errors);
                }
                using (var run = Start(Settings(slave.Port, m => unit(m, 8))))
                {
                    // With unit ID 8 the coil read fails, so the test waits for the error instead
                    // of a message.
                    run.Until(() => run.Errors.Any(e => e.Contains("Error on Coil Read. Address: 0")), 10000);
                    Assert.Empty(run.Messages);
                }
            }
        }

        [Fact]
        public void NoSlaveReportsNoResponseUntilOneAnswers()
        {
            // No slave listens on this port yet, so the first polls get no reply.
            int port = Ports.Free();
            using (var run = Start(Settings(port, m => Set(m.Coils[0], 0, "Coil 0 on"))))
            {
                // The no-response texts are enabled in Settings, so the start text is reported
                // while no slave answers.
                run.WaitFor("no response", 10000);
                Assert.False(run.Terminal.isResponding());

                using (new ModbusSlave(Seed, port))
                {
                    run.WaitFor("Coil 0 on", 10000);
                }
                // Once the slave answers, "responding" comes before the first coil report; only
                // the first three messages are checked.
                Assert.Equal(new[] { "no response", "responding", "Coil 0 on" }, run.Messages.Take(3));
                Assert.True(run.Terminal.isResponding());
            }
        }

        [Fact]
        public void ConfigControlShowsEditsAndSavesTheSettings()
        {
            // Port 502 is only stored; this test opens no connection.
            DeviceConfig settings = Settings(502, m => Set(m.Coils[0], 0, "Coil 0 on", "Coil 0 off"));
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, true));
                // Control names count from 1, so LowTextBox1 shows the End text of Coils[0], and
                // EnableCheckBox2 and AddressNumericUpDown2 belong to Coils[1].
                Control coils = Find<Control>(ui.Control, "Coil1_10Control");
                Assert.Equal("Coil 0 off", Find<HighlightTextBox>(coils, "LowTextBox1").Text);

                Find<PingAddressBox>(ui.Control, "MachineURLTextBox").Text = "localhost";
                // Editing any bound control raises the form's change count.
                Assert.True(ui.Changes > 0);
                // A tab's bindings carry edits once the tab is shown, as when the user opens it.
                Find<TabControl>(ui.Control, "ModBusTabControl").SelectedTab = (TabPage)coils.Parent;
                Find<HighlightTextBox>(coils, "HighTextBox1").Text = "Spindle on";
                Find<CheckBox>(coils, "EnableCheckBox2").Checked = true;
                // Checking EnableCheckBox2 enables the address field for the second coil.
                Assert.True(Find<NumericUpDown>(coils, "AddressNumericUpDown2").Enabled);
                Find<NumericUpDown>(coils, "AddressNumericUpDown2").Value = 7;
                Assert.True(ui.Config.IsSettingsValid());
            }
            // Saved is read after the form is disposed, and the values below come from the control
            // edits above.
            DeviceConfig saved = ui.Saved(settings);
            var modbus = new ModBusConfig(ref saved);
            Assert.Equal("localhost", modbus.MachineURL);
            Assert.Equal("Spindle on", modbus.Coils[0].Start);
            Assert.True(modbus.Coils[1].Enabled);
            Assert.Equal(7u, modbus.Coils[1].Address);
        }

        [Fact]
        public void NonEnterpriseReadsTenEntriesAndLogsTheEleventh()
        {
            using (var slave = new ModbusSlave(Seed))
            using (var run = Start(Settings(slave.Port, m =>
            {
                // All eleven coils use address 0, so the only difference between them is their
                // position.
                for (uint i = 0; i < 11; i++)
                    Set(m.Coils[i], 0, "Coil #" + (i + 1));
            }), false))
            {
                run.WaitFor("Coil #10", 10000);
                // Leaves time for a further poll, so an eleventh message would be caught.
                Thread.Sleep(1500);

                Assert.Equal(Enumerable.Range(1, 10).Select(i => "Coil #" + i), run.Messages);
                // The error names the eleventh coil by its 1-based position and its address, 0.
                Assert.Contains("Enterprise feature enabled on non-enterprise install: Coil: '11' - 0", run.Errors);
            }
        }

        /// <summary>The byte orders each read type decodes today, pinned against the slave's encodings.</summary>
        [Fact]
        public void DeviceDecodesEachRegisterFormat()
        {
            const string seed = @"holding 0 float:DCBA 1.5
holding 2 float:ABCD -1.5
holding 4 float:CDAB 2.5
holding 6 float:BADC -2.5
holding 10 double:HGFEDCBA 6.25
inputreg 20 double:GHEFCDAB -6.25
holding 30 dword:CDAB 70000
holding 32 word 0x02C0
inputreg 40 string AB-12
inputreg 50 string:BA AB-12
";
            // Short aliases for the two register tables.
            const ModBusRequestType H = ModBusRequestType.HoldingRegister, I = ModBusRequestType.InputRegister;
            using (var slave = new ModbusSlave(seed))
            {
                var device = new IPDevice();
                Assert.True(device.Connect("127.0.0.1", slave.Port, 1));
                Assert.Equal(1.5f, device.ReadFloatHL(0, H));
                Assert.Equal(-1.5f, device.ReadFloatHLReverse(2, H));
                Assert.Equal(2.5f, device.ReadFloatLH(4, H));
                Assert.Equal(-2.5f, device.ReadFloatLHReverse(6, H));
                Assert.Equal(6.25, device.ReadDoubleHL(10, H));
                Assert.Equal(-6.25, device.ReadDoubleLH(20, I));
                DoubleWordReadResult dword = device.ReadDoubleWord(30, H);
                // 70000 is 0x11170, which splits into high word 1 and low word 0x1170.
                Assert.Equal(new[] { 70000, 1, 0x1170 }, new[] { dword.Value, dword.High, dword.Low });
                // 0x02C0 is 704; its high byte is 0x02 and its low byte is 0xC0.
                Assert.Equal(704, device.ReadWord(32, H).Value);
                Assert.Equal((byte)0x02, device.ReadHighByte(32, H));
                Assert.Equal((byte)0xC0, device.ReadLowByte(32, H));
                Assert.Equal("AB-12", device.ReadStringHL(40, I));
                // The string:BA layout read with ReadStringLH gives the same text as the plain
                // layout read with ReadStringHL.
                Assert.Equal("AB-12", device.ReadStringLH(50, I));
                Assert.True(device.Disconnect());
            }
        }

        [Fact]
        public void OddAddressingReadsPairsAndExceptionRepliesGiveNoValue()
        {
            // Seeds coils 3 to 6 with on, off, on, off.
            using (var slave = new ModbusSlave("coil 3 1 0 1 0\n"))
            {
                var device = new IPDevice();
                var errors = new List<string>();
                device.UnderlyingLogError += (s, e) => errors.Add(e.Message);
                Assert.True(device.Connect("127.0.0.1", slave.Port, 1, true));
                // Reads at 4 and 5 return the seeded values at those addresses.
                Assert.Equal(false, device.ReadCoil(4));
                Assert.Equal(true, device.ReadCoil(5));
                // Address 7 is past the seeded block, so the slave replies with Modbus exception 2
                // (illegal data address). ReadCoil then returns null and logs exactly one error.
                Assert.Null(device.ReadCoil(7));
                Assert.Contains("slave exception code 2", errors.Single());
                device.Disconnect();
            }
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            // Checks the factory's plugin description against the name "ModBus".
            PluginAssert.Describes(m_Factory, "ModBus");
        }

        private static T Find<T>(Control parent, string name) where T : Control
        {
            // Controls.Find searches all child controls, and Single throws unless exactly one
            // control in the tree has the name.
            return (T)parent.Controls.Find(name, true).Single();
        }
    }
}
