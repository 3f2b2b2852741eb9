/*
 * Runs the plug-in factory through the test host twice. The first test polls a lathe whose licence
 * check always fails, and shows that the error repeats on each poll with no messages and no loss
 * of responsiveness. The second test drives the configuration form and shows that edits to the
 * machine kind and the no-response text reach the saved settings. Both tests load sample settings
 * from a sibling component folder, found relative to the test binary's base directory.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using TestSupport;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace OkumaComponent_9.Tests
{
    /// <summary>
    /// 028's factory as the host joins it: it starts 027's terminal and control, so 027's sample settings serve.
    /// </summary>
    public class OkumaPluginTests
    {
        /// <summary>
        /// The path climbs five directories from the build output to the sibling folder that holds
        /// sample-lathe.xml and sample-mill.xml, so changing the output depth breaks both tests.
        /// </summary>
        private static readonly string SamplesFolder = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../027_LorvelioComponent21"));
        private readonly IPluginFactory m_Factory = new PluginFactory();

        [Fact]
        public void PollLogsTheLicenceRefusalOnEveryPollAndKeepsPolling()
        {
            // The lathe API's controller file and control type, as 027's README seeds them.
            LorvelioDrives.Seed("Shareddll/LDATAPI.dll", "8", LorvelioDrives.OacKey, LorvelioDrives.VelnenexKey);
            DeviceConfig settings = DeviceConfig.Load(Path.Combine(SamplesFolder, "sample-lathe.xml"));
            // With PollSpeed at 1, three polls must finish within the 10 000 ms wait below for the
            // count check to pass.
            settings.SetString("PollSpeed", "1");
            PluginAssert.Describes(m_Factory, "Okuma 9 Machine");
            var run = new TerminalRecorder().Start(m_Factory, settings);
            ITerminal terminal = run.Terminal;
            // Waits up to 10 000 ms for a third logged error. The assert afterwards is what fails
            // the test if fewer than three arrive.
            run.Wait(() => run.Errors.Count >= 3, 10000);
            run.Stop();

            Assert.True(run.Errors.Count >= 3);
            // Every error must be the identical refusal, so the checkout is retried on each poll
            // rather than logged once.
            Assert.All(run.Errors, e => Assert.Equal("E01080010002 Failed to check out feature 'Lorvelio.CLDATAPI.All' version '0.0' - No such feature exists or no licence server answers (-5)", e));
            Assert.Empty(run.Messages);
            // The terminal still reports responding after repeated refusals, so the failure is
            // logged as an error and not treated as a lost connection.
            Assert.True(terminal.isResponding());
        }

        [Fact]
        public void ConfigControlSwitchesTheMachineKindAndSavesTheEdits()
        {
            DeviceConfig settings = DeviceConfig.Load(Path.Combine(SamplesFolder, "sample-mill.xml"));
            var ui = new ConfigControlForm(m_Factory);
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, false));
                List<Control> controls = Descendants(ui.Control).ToList();
                // Controls are found by their current text, so these lookups rely on the mill
                // sample holding Mill and Machine not responding as loaded values.
                controls.OfType<ComboBox>().First(c => c.Text == "Mill").Text = "Lathe";
                controls.OfType<TextBox>().First(c => c.Text == "Machine not responding").Text = "Lathe offline";
                Assert.True(ui.Config.IsSettingsValid());
            }
            // The edits are read back only after the using block has disposed the form, so they
            // must already have reached the configuration by then.
            DeviceConfig saved = ui.Saved(settings);
            Assert.Equal("Lathe", saved.GetString("MachineKind", null));
            Assert.Equal("Lathe offline", saved.GetString("StartNoResponse", null));
        }
    }
}
