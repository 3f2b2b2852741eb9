using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Microsoft.Win32;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;
using Xunit;

namespace OkumaComponent_9.Tests
{
    /// <summary>
    /// 028's factory as the host joins it: it starts 027's terminal and control, so 027's sample settings serve.
    /// </summary>
    public class OkumaPluginTests
    {
        private static readonly string SamplesFolder = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../027_LorvelioComponent21"));
        private readonly IPluginFactory m_Factory = new PluginFactory();

        [Fact]
        public void PollLogsTheLicenceRefusalOnEveryPollAndKeepsPolling()
        {
            // The lathe API's controller file and control type, as 027's README seeds them.
            string root = Path.Combine(Path.GetTempPath(), "okuma-drives-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Path.Combine(root, "C/OSP-P/Shareddll"));
            File.Copy(typeof(object).Assembly.Location, Path.Combine(root, "C/OSP-P/Shareddll/LDATAPI.dll"));
            Environment.SetEnvironmentVariable("LORVELIO_DRIVE_ROOT", root);
            foreach (string key in new[] { "SOFTWARE\\OAC\\Thinc-API", "SOFTWARE\\VELNENEX\\Thinc-API" })
            {
                using (RegistryKey thincApi = Registry.CurrentUser.CreateSubKey(key))
                {
                    thincApi.SetValue("OSPCONTROL", "8");
                }
            }
            DeviceConfig settings = DeviceConfig.Load(Path.Combine(SamplesFolder, "sample-lathe.xml"));
            settings.SetString("PollSpeed", "1");
            PluginInformation info = m_Factory.GetProtocolInformation();
            ITerminal terminal = m_Factory.GetTerminal();
            var errors = new List<string>();
            var messages = new List<string>();
            terminal.LogError += (s, e) => { lock (errors) errors.Add(e.Message); };
            terminal.MessageReceived += (s, e) => { lock (messages) messages.Add(e.Message); };

            Assert.True(terminal.LoadSettings(settings));
            Assert.True(terminal.Connect());
            SpinWait.SpinUntil(() => { lock (errors) return errors.Count >= 3; }, 10000);
            Assert.True(terminal.Disconnect());

            Assert.Equal("Okuma 9 Machine", info.Name);
            Assert.Equal(64, info.Icon.Width);
            Assert.True(errors.Count >= 3);
            Assert.All(errors, e => Assert.Equal("E01080010002 Failed to check out feature 'Lorvelio.CLDATAPI.All' version '0.0' - No such feature exists or no licence server answers (-5)", e));
            Assert.Empty(messages);
            Assert.True(terminal.isResponding());
        }

        [Fact]
        public void ConfigControlSwitchesTheMachineKindAndSavesTheEdits()
        {
            DeviceConfig settings = DeviceConfig.Load(Path.Combine(SamplesFolder, "sample-mill.xml"));
            IConfigControl configControl = m_Factory.GetConfigControl();
            using (var form = new Form())
            {
                form.Controls.Add((Control)configControl);
                form.Show();
                Assert.True(configControl.LoadConfiguration(settings, false));
                List<Control> controls = Descendants((Control)configControl).ToList();
                controls.OfType<ComboBox>().First(c => c.Text == "Mill").Text = "Lathe";
                controls.OfType<TextBox>().First(c => c.Text == "Machine not responding").Text = "Lathe offline";
                Assert.True(configControl.IsSettingsValid());
            }
            string path = Path.GetTempFileName();
            configControl.FinalConfiguration(settings).Save(path);
            DeviceConfig saved = DeviceConfig.Load(path);
            Assert.Equal("Lathe", saved.GetString("MachineKind", null));
            Assert.Equal("Lathe offline", saved.GetString("StartNoResponse", null));
        }

        private static IEnumerable<Control> Descendants(Control control)
        {
            return control.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c)));
        }
    }
}
