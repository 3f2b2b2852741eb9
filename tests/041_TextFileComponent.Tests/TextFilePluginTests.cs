/*
 * Exercises the text-file plugin, which reads lines from a file and turns regex matches into
 * messages. Terminals are started on log files in a per-test temporary folder, and the tests
 * append to or rewrite those files, then compare the messages collected. Settings sets two regex
 * tags and one threshold. WaitFor returns the messages once a count has arrived and one more poll
 * has passed, so unexpected extra messages also show up. One test calls FileRequester directly to
 * check how it resumes and spots a rewritten file, and another drives the configuration control,
 * including its regex test dialog.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.GUI;
using TestSupport;
using TextFileComponent.Configuration;
using Xunit;
using static TestSupport.ConfigControlForm;

namespace TextFileComponent.Tests
{
    public class TextFilePluginTests : IDisposable
    {
        private readonly IPluginFactory m_Factory = new PluginFactory();
        /// <summary>
        /// A unique folder per test instance, created in the constructor and deleted with all its
        /// files in Dispose.
        /// </summary>
        private readonly string m_Folder = Path.Combine(Path.GetTempPath(), "tf041-" + Guid.NewGuid().ToString("N"));

        public TextFilePluginTests()
        {
            Directory.CreateDirectory(m_Folder);
        }

        public void Dispose()
        {
            Directory.Delete(m_Folder, true);
        }

        /// <summary>Settings reading <paramref name="address"/> every second: two tags, one threshold.</summary>
        private static DeviceConfig Settings(string address)
        {
            var config = new DeviceConfig();
            var textFile = new TextFileConfig(config) { Address = address };
            textFile.PollTimers.PollSpeed = 1;
            // \Value1 and \Value2 take the regex groups, so "PROGRAM START O1" becomes "Program O1
            // START".
            SetTag(textFile.RegexConfiguration[0], @"PROGRAM (START|END) (\w+)", @"Program \Value2 \Value1");
            SetTag(textFile.RegexConfiguration[1], @"ALARM (\d+)", @"Alarm \Value1");
            textFile.RegexThresholdConfiguration[0].Enabled = true;
            // The threshold reports its group as \Value: "LOAD 40" gives "Load 40".
            textFile.RegexThresholdConfiguration[0].Regex = @"LOAD (\S+)";
            textFile.RegexThresholdConfiguration[0].Output = @"Load \Value";
            return config;
        }

        private static void SetTag(RegexEntryConfig tag, string regex, string output)
        {
            tag.Enabled = true;
            tag.Regex = regex;
            tag.Output = output;
        }

        private TerminalRecorder Start(DeviceConfig settings, bool enterprise)
        {
            return new TerminalRecorder().Start(m_Factory, settings, enterprise);
        }

        /// <summary>The messages once <paramref name="count"/> have come (5 s at most) and one more poll has passed.</summary>
        private static List<string> WaitFor(TerminalRecorder run, int count)
        {
            run.WaitFor(count);
            // 1.5 s is longer than the one-second poll, so any message beyond count is recorded
            // before the list is returned.
            Thread.Sleep(1500);
            // Returns the list recorded so far.
            return run.WaitFor(0);
        }

        [Fact]
        public void PollSendsTagAndThresholdMessagesForNewLinesOnly()
        {
            // Today's date in the file name matches the address pattern below, whose
            // \LongYear\LongMonth\LongDay parts take the current date.
            string log = Path.Combine(m_Folder, "machine-" + DateTime.Now.ToString("yyyyMMdd") + ".log");
            File.WriteAllText(log, "PROGRAM START O1\nLOAD 40\nALARM 7\n");
            using (var run = Start(Settings(Path.Combine(m_Folder, @"machine-\LongYear\LongMonth\LongDay.log")), true))
            {
                // Tag messages come in slot order before the threshold, not in file order: LOAD 40
                // precedes ALARM 7 in the file, yet Load 40 comes last.
                Assert.Equal(new[] { "Program O1 START", "Alarm 7", "Load 40" }, WaitFor(run, 3));

                File.AppendAllText(log, "PROGRAM END O1\nLOAD 80\n");
                // Only the two appended lines are reported; the first three are not sent again.
                Assert.Equal(new[] { "Program O1 START", "Alarm 7", "Load 40", "Program O1 END", "Load 80" }, WaitFor(run, 5));
                Assert.Empty(run.Errors);
            }
        }

        [Fact]
        public void ReadFromEndOnStartSkipsTheLinesAlreadyThere()
        {
            string log = Path.Combine(m_Folder, "machine.log");
            File.WriteAllText(log, "PROGRAM START O1\n");
            DeviceConfig settings = Settings(log);
            new TextFileConfig(settings).ReadFromEndOnStart = true;
            using (var run = Start(settings, true))
            {
                // Lets the first poll pass, finding and skipping the existing line, before the new
                // line is added.
                Thread.Sleep(1500);
                File.AppendAllText(log, "ALARM 9\n");
                Assert.Equal(new[] { "Alarm 9" }, WaitFor(run, 1));
            }
        }

        [Fact]
        public void NonEnterpriseUsesTheFirstTenTagsAndNoThresholds()
        {
            string log = Path.Combine(m_Folder, "machine.log");
            File.WriteAllText(log, "PROGRAM START O1\nLOAD 40\nSPARE 3\n");
            DeviceConfig settings = Settings(log);
            // Slot 10 is the first tag beyond ten.
            SetTag(new TextFileConfig(settings).RegexConfiguration[10], @"SPARE (\d)", @"Spare \Value1");
            using (var run = Start(settings, false))
            {
                // Waiting for two would catch a second message if one came. Only slot 0 matches,
                // since SPARE sits in slot 10 and LOAD is a threshold.
                Assert.Equal(new[] { "Program O1 START" }, WaitFor(run, 2));
                // One error for tag slot 10 and one for threshold slot 0.
                Assert.Equal(2, run.Errors.Count(e => e.StartsWith("Enterprise feature enabled on non-enterprise install")));
            }
        }

        [Fact]
        public void ThresholdTakesTheFirstGroupAndSkipsWhatIsNoNumber()
        {
            string log = Path.Combine(m_Folder, "machine.log");
            File.WriteAllText(log, "LOAD 50\nLOAD high\nLOAD 52\nLOAD 70\n");
            DeviceConfig settings = Settings(log);
            // With a 10 % delta: 50 is reported, "high" is no number, 52 is within 5 of 50, and 70
            // is more than 10 % away.
            new TextFileConfig(settings).RegexThresholdConfiguration[0].ThresholdDeltaPercent = 10;
            using (var run = Start(settings, true))
            {
                Assert.Equal(new[] { "Load 50", "Load 70" }, WaitFor(run, 2));
            }
        }

        [Fact]
        public void SettingsLoadedAgainUseTheNewOutput()
        {
            string log = Path.Combine(m_Folder, "machine.log");
            File.WriteAllText(log, "LOAD 40\n");
            DeviceConfig settings = Settings(log);
            using (var run = Start(settings, true))
            {
                Assert.Equal(new[] { "Load 40" }, WaitFor(run, 1));
                // The wrapper writes the new output into settings, which are then reloaded on the
                // running terminal.
                new TextFileConfig(settings).RegexThresholdConfiguration[0].Output = @"Spindle \Value";
                Assert.True(run.Terminal.LoadSettings(settings));
                File.AppendAllText(log, "LOAD 90\n");
                // The old line is not repeated; the new one uses the new output.
                Assert.Equal(new[] { "Load 40", "Spindle 90" }, WaitFor(run, 2));
            }
        }

        [Fact]
        public void RequesterResumesAtItsOffsetAndRereadsARewrittenSource()
        {
            string log = Path.Combine(m_Folder, "machine.log");
            string day1 = string.Concat(Enumerable.Range(1, 12).Select(i => "2026-01-05 line " + i.ToString("00") + " of the log\n"));
            File.WriteAllText(log, day1);
            // The requester is given the file as a file URI.
            var requester = new FileRequester { ResourceLocation = new Uri(log).AbsoluteUri };
            // The first read returns the whole file.
            Assert.Equal(day1, requester.GetLatestContent());

            File.AppendAllText(log, "appended\n");
            // The next read returns only what was added after the previous read.
            Assert.Equal("appended\n", requester.GetLatestContent());

            // Same length, other first 256 bytes: only the checksum tells the rewrite.
            string day2 = (day1 + "appended\n").Replace("01-05", "01-06");
            File.WriteAllText(log, day2);
            Assert.Equal(day2, requester.GetLatestContent());

            // A shorter file is read from its start; a read with nothing new returns an empty
            // string.
            File.WriteAllText(log, "short\n");
            Assert.Equal("short\n", requester.GetLatestContent());
            Assert.Equal("", requester.GetLatestContent());
        }

        [Fact]
        public void ConfigControlSavesEditsIncludingTheRegexTestDialog()
        {
            string log = Path.Combine(m_Folder, "machine.log");
            DeviceConfig settings = Settings(log);
            new TextFileConfig(settings).RegexConfiguration[0].Sample = "PROGRAM START O1";
            string dialogResult = null;
            var ui = new ConfigControlForm(m_Factory, new Form { Size = new System.Drawing.Size(700, 600) });
            using (ui.Form)
            {
                Assert.True(ui.Config.LoadConfiguration(settings, true));
                TabControl tabs = Descendants(ui.Control).OfType<TabControl>().Single();
                Assert.Equal(11, tabs.TabPages.Count);
                // The address box is the text box on the first page holding the log path.
                var address = Descendants(tabs.TabPages[0]).OfType<TextBox>().Single(t => t.Text == log);
                address.Text = "/tmp/other.log";

                // Looks a control up by name on the page now selected.
                Func<string, Control> shown = name => Descendants(tabs.SelectedTab).Single(c => c.Name == name);
                // Application.DoEvents processes the queued window messages after the page switch,
                // before its controls are looked up.
                tabs.SelectedIndex = 6;
                Application.DoEvents();
                ((CheckBox)shown("ThresholdItemEnableCheckBox2")).Checked = true;
                Assert.True(shown("ThresholdNumericUpDown2").Enabled);
                tabs.SelectedIndex = 1;
                Application.DoEvents();
                ((CheckBox)shown("ItemEnableCheckBox3")).Checked = true;
                // Ticking row 3 enables its regex box; unticking row 2 below disables its output
                // box.
                Assert.True(shown("RegexTextBox3").Enabled);
                ((CheckBox)shown("ItemEnableCheckBox2")).Checked = false;
                Assert.False(shown("OutputTextBox2").Enabled);
                Button test = Descendants(tabs.SelectedTab).OfType<Button>().First(b => b.Name == "RegexTestButton1");
                // Answers the dialog opened by row 1's test button with a new output and sample,
                // and returns what the dialog was opened with.
                dialogResult = AnswerRegexTest(test, @"\Value1 of \Value2", "PROGRAM END O2");
                // The dialog disables the window under Mono; that must not untick or lock a row.
                Assert.True(((CheckBox)shown("ItemEnableCheckBox1")).Checked);
                Assert.True(shown("RegexTextBox3").Enabled);

                Assert.True(ui.Config.IsSettingsValid());
                // Reloading without enterprise leaves two pages; the values saved below still
                // carry the edits.
                ui.Config.LoadConfiguration(settings, false);
                Assert.Equal(2, tabs.TabPages.Count);
            }
            // The dialog opened with row 0's regex, output and sample, joined by '|'.
            Assert.Equal(@"PROGRAM (START|END) (\w+)|Program \Value2 \Value1|PROGRAM START O1", dialogResult);
            // FinalConfiguration is called directly on the control here.
            DeviceConfig saved = ui.Config.FinalConfiguration(settings);
            // The file path is saved under IPAddress.
            Assert.Equal("/tmp/other.log", saved.GetString("IPAddress", null));
            Assert.Equal(@"\Value1 of \Value2", saved.GetString("Output0", null));
            Assert.Equal("PROGRAM END O2", saved.GetString("Sample0", null));
            // ItemEnable0 to ItemEnable2 are rows 1 to 3: row 1 left ticked, row 2 unticked, row 3
            // ticked; ThresholdTagEnable1 is the threshold box ticked earlier.
            Assert.Equal(new[] { true, false, true, true }, new[] { "ItemEnable0", "ItemEnable1", "ItemEnable2", "ThresholdTagEnable1" }.Select(k => saved.GetBool(k, false)));
            Assert.True(ui.Changes > 0);
        }

        [Fact]
        public void FactoryDescribesThePlugin()
        {
            // Describes returns the description, whose style marks this plugin as a collector.
            Assert.Equal(ProtocolStyle.Collector, PluginAssert.Describes(m_Factory, "Text File").Style);
        }
    }
}
