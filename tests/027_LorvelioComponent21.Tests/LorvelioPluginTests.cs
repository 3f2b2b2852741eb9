using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using System.Threading;
using System.Windows.Forms;
using Microsoft.Win32;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.CNCService.Plugins.State_Machines;
using Xunit;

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

        /// <summary>The controller files an API checks (any file of a high enough version) and the control type it reads.</summary>
        private static void SeedControllers(string files)
        {
            string root = Path.Combine(Path.GetTempPath(), "lorvelio-drives-" + Guid.NewGuid().ToString("N"));
            foreach (string file in files.Split(';'))
            {
                string path = Path.Combine(root, "C/OSP-P", file);
                Directory.CreateDirectory(Path.GetDirectoryName(path));
                File.Copy(typeof(object).Assembly.Location, path);
            }
            Environment.SetEnvironmentVariable("LORVELIO_DRIVE_ROOT", root);
            foreach (string key in new[] { "SOFTWARE\\OAC\\Thinc-API", "SOFTWARE\\VELNENEX\\Thinc-API" })
            {
                using (RegistryKey thincApi = Registry.CurrentUser.CreateSubKey(key))
                {
                    thincApi.SetValue("OSPCONTROL", "8");
                    thincApi.SetValue("MICRON", "False");
                }
            }
        }

        [Theory]
        [InlineData("Lathe", "Shareddll/LDATAPI.dll", "Lorvelio.CLDATAPI.All")]
        [InlineData("Mill", "Shareddll/MDATAPI.dll", "Lorvelio.CMDATAPI.All")]
        [InlineData("Grinder", "SharedDll/GDatapi.dll;VOLANTE/CRAD/GCMDAPI.EXE;VOLANTE/Softswitch.EXE", "Lorvelio.CGDATAPI.All")]
        public void PollLogsTheLicenceRefusalOnEveryPollAndKeepsPolling(string kind, string files, string feature)
        {
            SeedControllers(files);
            DeviceConfig settings = Sample(kind);
            settings.SetString("PollSpeed", "1");
            ITerminal terminal = m_Factory.GetTerminal();
            var errors = new List<string>();
            var messages = new List<string>();
            terminal.LogError += (s, e) => { lock (errors) errors.Add(e.Message); };
            terminal.MessageReceived += (s, e) => { lock (messages) messages.Add(e.Message); };

            Assert.True(terminal.LoadSettings(settings));
            Assert.True(terminal.Connect());
            SpinWait.SpinUntil(() => { lock (errors) return errors.Count >= 3; }, 10000);
            Assert.True(terminal.Disconnect());

            string refusal = "E01080010002 Failed to check out feature '" + feature + "' version '0.0' - No such feature exists or no licence server answers (-5)";
            Assert.True(errors.Count >= 3);
            Assert.All(errors, e => Assert.Equal(refusal, e));
            Assert.Empty(messages);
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
            IConfigControl configControl = m_Factory.GetConfigControl();
            int changes = 0;
            configControl.SettingsChanged += (s, e) => changes++;
            using (var form = new Form())
            {
                form.Controls.Add((Control)configControl);
                form.Show();
                Assert.True(configControl.LoadConfiguration(settings, false));
                List<Control> controls = Descendants((Control)configControl).ToList();
                ComboBox kind = controls.OfType<ComboBox>().First(c => c.Text == "Mill");
                TextBox noResponse = controls.OfType<TextBox>().First(c => c.Text == "Machine not responding");

                kind.Text = "Router";
                Assert.False(configControl.IsSettingsValid());
                kind.Text = "Grinder";
                noResponse.Text = "Grinder offline";
                Assert.True(configControl.IsSettingsValid());
                Assert.Equal(10, controls.OfType<CheckBox>().Count(c => c.Text.StartsWith("Macro Variable ")));
            }
            string path = Path.GetTempFileName();
            configControl.FinalConfiguration(settings).Save(path);
            DeviceConfig saved = DeviceConfig.Load(path);
            Assert.Equal("Grinder", saved.GetString("MachineKind", null));
            Assert.Equal("Grinder offline", saved.GetString("StartNoResponse", null));
            Assert.Equal("Job: \\Value", saved.GetString("MacroVariableStart0", null));
            Assert.True(changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            PluginInformation info = m_Factory.GetProtocolInformation();
            Assert.Equal("Lorvelio Open API", info.Name);
            Assert.Equal(ProtocolStyle.MillingComm, info.Style);
            Assert.Equal(64, info.Icon.Width);
        }

        // The status override: a state reported by the machine, then the configured override signal.
        [Theory]
        [InlineData("Cycle Stopped", "Macro Variable", "on High (1)", "1", MachineState.Cycle, MachineState.CycleStopped)]
        [InlineData("Cycle Stopped", "Macro Variable", "on High (1)", "NaN", MachineState.Cycle, MachineState.CycleStopped)]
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

        private static IEnumerable<Control> Descendants(Control control)
        {
            return control.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c)));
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
