using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.State_Machines;
using TestSupport;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace LorvelioComponent_21.Tests
{
    /// <summary>
    /// The plug-in as the host joins it, over the lathe, mill and grinder data APIs (022, 023, 024), whose
    /// constructors end at the licence refusal once their controller files and control type are seeded.
    /// </summary>
    public class LorvelioPluginTests
    {
        private static readonly string PartFolder = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../027_LorvelioComponent21"));
        private readonly IPluginFactory m_Factory = new PluginFactory();

        private static DeviceConfig Sample(string kind)
        {
            return DeviceConfig.Load(Path.Combine(PartFolder, "sample-" + kind.ToLower() + ".xml"));
        }

        [Theory]
        [InlineData("Lathe", "Shareddll/LDATAPI.dll", "Lorvelio.CLDATAPI.All")]
        [InlineData("Mill", "Shareddll/MDATAPI.dll", "Lorvelio.CMDATAPI.All")]
        [InlineData("Grinder", "SharedDll/GDatapi.dll;VOLANTE/CRAD/GCMDAPI.EXE;VOLANTE/Softswitch.EXE", "Lorvelio.CGDATAPI.All")]
        public void PollLogsTheLicenceRefusalOnEveryPollAndKeepsPolling(string kind, string files, string feature)
        {
            LorvelioDrives.Seed(files, "8", LorvelioDrives.OacKey, LorvelioDrives.VelnenexKey);
            DeviceConfig settings = Sample(kind);
            settings.SetString("PollSpeed", "1");
            var run = new TerminalRecorder().Start(m_Factory, settings);
            ITerminal terminal = run.Terminal;
            run.Wait(() => run.Errors.Count >= 3, 10000);
            run.Stop();

            string refusal = "E01080010002 Failed to check out feature '" + feature + "' version '0.0' - No such feature exists or no licence server answers (-5)";
            Assert.True(run.Errors.Count >= 3);
            Assert.All(run.Errors, e => Assert.Equal(refusal, e));
            Assert.Empty(run.Messages);
            Assert.True(terminal.isResponding());
        }

        [Fact]
        public void UnknownMachineKindIsRefused()
        {
            DeviceConfig settings = Sample("Lathe");
            settings.SetString("MachineKind", "Router");
            ITerminal terminal = m_Factory.GetTerminal();
            var errors = new List<string>();
            terminal.LogError += (s, e) => errors.Add(e.Message);

            Assert.False(terminal.LoadSettings(settings));
            Assert.Equal(new[] { "MachineKind must be one of the following: 'Lathe', 'Mill', or 'Grinder'" }, errors);
        }

        [Fact]
        public void ConfigControlSwitchesTheMachineKindAndSavesTheEdits()
        {
            DeviceConfig settings = Sample("Mill");
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, false));
                List<Control> controls = Descendants(ui.Control).ToList();
                ComboBox kind = controls.OfType<ComboBox>().First(c => c.Text == "Mill");
                TextBox noResponse = controls.OfType<TextBox>().First(c => c.Text == "Machine not responding");

                kind.Text = "Router";
                Assert.False(ui.Config.IsSettingsValid());
                kind.Text = "Grinder";
                noResponse.Text = "Grinder offline";
                Assert.True(ui.Config.IsSettingsValid());
                Assert.Equal(10, controls.OfType<CheckBox>().Count(c => c.Text.StartsWith("Macro Variable ")));
            }
            DeviceConfig saved = ui.Saved(settings);
            Assert.Equal("Grinder", saved.GetString("MachineKind", null));
            Assert.Equal("Grinder offline", saved.GetString("StartNoResponse", null));
            Assert.Equal("Job: \\Value", saved.GetString("MacroVariableStart0", null));
            Assert.True(ui.Changes > 0);
        }

        [Fact]
        public void StrippedConfigurationKeepsTheProgramOverrides()
        {
            DeviceConfig settings = Sample("Mill");
            var config = new Configuration.LorvelioMachineConfig(ref settings);
            config.ProgramOverrides.Entries[3].Enabled = true;
            config.ProgramOverrides.Entries[3].Name = "O9000";
            config.ProgramOverrides.Entries[3].Status = "Idle";

            DeviceConfig stripped = config.StripConfiguration();
            var saved = new Configuration.LorvelioMachineConfig(ref stripped);

            Assert.True(saved.ProgramOverrides.Entries[3].Enabled);
            Assert.Equal("O9000", saved.ProgramOverrides.Entries[3].Name);
            Assert.Equal("Idle", saved.ProgramOverrides.Entries[3].Status);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            Assert.Equal(ProtocolStyle.MillingComm, PluginAssert.Describes(m_Factory, "Lorvelio Open API").Style);
        }

        // The status override: a state reported by the machine, then the configured override signal.
        [Theory]
        [InlineData("Cycle Stopped", "Macro Variable", "on High (1)", "1", MachineState.Cycle, MachineState.CycleStopped)]
        [InlineData("Cycle Stopped", "Macro Variable", "on High (1)", " FALSE ", MachineState.Cycle, MachineState.Cycle)]
        [InlineData("Cycle Stopped", "Macro Variable", "on High (1)", "0", MachineState.Idle, MachineState.NotInUse)]
        [InlineData("Cycle Stopped", "Macro Variable", "on Low (0)", "0", MachineState.Cycle, MachineState.CycleStopped)]
        [InlineData("Alarm", "Digital IO", "on Low (0)", "0", MachineState.Cycle, MachineState.Alarm)]
        [InlineData("Alarm", "Digital IO", "on High (1)", "throws", MachineState.Alarm, MachineState.NotInUse)]
        [InlineData("Manual", "Digital IO", "on High (1)", "1", MachineState.Manual, MachineState.Manual)]
        [InlineData("Manual", "Digital IO", "on High (1)", "0", MachineState.Manual, MachineState.NotInUse)]
        [InlineData("Cycle Stopped", "Disable", "on High (1)", "1", MachineState.Idle, MachineState.Idle)]
        public void StatusOverrideRules(string statusToOverride, string overrideType, string on, string signal, MachineState reported, MachineState expected)
        {
            DeviceConfig settings = Sample("Lathe");
            settings.SetString("StatusToOverride", statusToOverride);
            settings.SetString("StatusOverrideType", overrideType);
            settings.SetString("DigitalIOOverrideOn", on);
            settings.SetString("VariableOverrideOn", on);
            var machine = new FakeMachine();
            machine.Answers["GetMachineState"] = a => reported;
            machine.Answers["GetGlobalVariableValue"] = a => signal;
            machine.Answers["GetDigitalIOBit"] = a => signal == "throws" ? (object)new InvalidOperationException() : signal == "1";
            LorvelioTerminal terminal = Loaded(settings, machine);

            Assert.Equal(expected, Call<MachineState>(terminal, "GetMachineStateWithOverride"));
        }

        [Fact]
        public void AlarmStateSendsTheAlarmTextAndItsEnd()
        {
            var machine = new FakeMachine();
            machine.Answers["GetMachineState"] = a => MachineState.Alarm;
            machine.Answers["GetAlarmInfo"] = a => new LorvelioAlarm("Spindle overload", "2001", 2001);
            DeviceConfig settings = Sample("Mill");
            settings.SetString("StatusOverrideType", "Disable");
            LorvelioTerminal terminal = Loaded(settings, machine);
            var messages = new List<string>();
            terminal.MessageReceived += (s, e) => messages.Add(e.Message);

            Call<bool>(terminal, "ProcessStateChange");
            machine.Answers["GetMachineState"] = a => MachineState.Cycle;
            Call<bool>(terminal, "ProcessStateChange");

            Assert.Equal(new[] { "Alarm: Spindle overload", "Alarm clearedCycle start" }, messages);
        }

        [Fact]
        public void DigitalIOSendsEachEnabledEntrysHighAndLowTexts()
        {
            DeviceConfig settings = Sample("Grinder");
            settings.SetString("DigitalIOEnable1", "True");
            settings.SetString("DigitalIOAddress1", "13");
            settings.SetString("DigitalIOHigh1", "Coolant on");
            settings.SetString("DigitalIOLow1", "Coolant off");
            // input?/address/bit: entry 0 is input 12 bit 3, entry 1 output 13 bit 0.
            var bits = new Dictionary<string, bool> { { "True/12/3", true }, { "False/13/0", false } };
            var machine = new FakeMachine();
            machine.Answers["GetDigitalIOBit"] = a => bits[string.Join("/", a)];
            LorvelioTerminal terminal = Loaded(settings, machine);
            var messages = new List<string>();
            terminal.MessageReceived += (s, e) => messages.Add(e.Message);

            Call<object>(terminal, "ProcessDigitalIO");
            bits["True/12/3"] = false;
            Call<object>(terminal, "ProcessDigitalIO");

            Assert.Equal(new[] { "Door open", "Coolant off", "Door closed" }, messages);
        }

        [Fact]
        public void PollAfterAThrowKeepsTheOpenSessionAndClosesItOnTheNextPass()
        {
            // Connected as Connect leaves it; the first poll throws, the second passes.
            bool connected = true;
            int connects = 0, disconnects = 0;
            var machine = new FakeMachine();
            machine.Answers["get_IsConnected"] = a => connected;
            machine.Answers["Connect"] = a => { connects++; return connected = true; };
            machine.Answers["Disconnect"] = a => { disconnects++; connected = false; return true; };
            machine.Answers["GetMachineState"] = a => new InvalidOperationException("read failed");
            LorvelioTerminal terminal = Loaded(Sample("Lathe"), machine);

            Call<object>(terminal, "ProtocolPoll");
            machine.Answers["GetMachineState"] = a => MachineState.Idle;
            Call<object>(terminal, "ProtocolPoll");

            Assert.Equal(0, connects);
            Assert.Equal(1, disconnects);
        }

        /// <summary>A terminal with its settings loaded whose API wrapper is <paramref name="machine"/>.</summary>
        private static LorvelioTerminal Loaded(DeviceConfig settings, FakeMachine machine)
        {
            var terminal = new LorvelioTerminal();
            Assert.True(((ITerminal)terminal).LoadSettings(settings));
            typeof(LorvelioTerminal).GetField("m_LorvelioConnector", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(terminal, machine.GetTransparentProxy());
            return terminal;
        }

        private static T Call<T>(LorvelioTerminal terminal, string method)
        {
            try
            {
                return (T)typeof(LorvelioTerminal).GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(terminal, null);
            }
            catch (TargetInvocationException e)
            {
                throw e.InnerException;
            }
        }

        /// <summary>
        /// A controller behind the part's API wrapper interface: each call is answered by Answers[method name]
        /// (an exception answered is thrown); calls without an answer return nothing.
        /// </summary>
        private class FakeMachine : RealProxy
        {
            public readonly Dictionary<string, Func<object[], object>> Answers = new Dictionary<string, Func<object[], object>>();

            public FakeMachine()
                : base(typeof(LorvelioTerminal).Assembly.GetType("LorvelioComponent_21.ILorvelioAPI"))
            {
            }

            public override IMessage Invoke(IMessage message)
            {
                var call = (IMethodCallMessage)message;
                Func<object[], object> answer;
                object result = Answers.TryGetValue(call.MethodName, out answer) ? answer(call.Args) : null;
                if (result is Exception)
                {
                    return new ReturnMessage((Exception)result, call);
                }
                Type type = ((MethodInfo)call.MethodBase).ReturnType;
                if (result == null && type.IsValueType && type != typeof(void))
                {
                    result = Activator.CreateInstance(type);
                }
                return new ReturnMessage(result, null, 0, call.LogicalCallContext, call);
            }
        }
    }
}
