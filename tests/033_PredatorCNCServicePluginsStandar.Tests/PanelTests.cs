/*
 * Binds the standard configuration panels to config objects that share one DeviceConfig, drives
 * their child controls inside a shown form, and checks that the edits reach the bound config. The
 * first test binds the threshold panel beside five other panels and counts the threshold panel's
 * SettingsChanged over three edits. The second test ticks comment and program-number boxes and
 * checks which editors become enabled. Descendants walks the control tree so controls can be found
 * at any nesting depth.
 */
using System.Linq;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.Standard_Configurations.Templates;
using Predator.CNCService.Plugins.Standard_GUI;
using Predator.GUI;
using Xunit;

namespace PredatorCNCServicePluginsStandard.Tests
{
    public class PanelTests
    {
        [Fact]
        public void PanelEditsGoToTheDeviceConfigurationAndRaiseSettingsChanged()
        {
            var config = new DeviceConfig();
            // Every config object takes the same DeviceConfig by reference, so all the panels
            // write into one store.
            var thresholds = new ThresholdTagConfig(ref config, new ThresholdTagTemplate(), 10);
            var machine = new MachineStatusConfig(ref config);
            var counters = new CountersConfig(ref config);
            var spindle = new SpindleFeedRapidConfig(ref config);
            var digitalIO = new DigitalIOConfig(ref config, 10);
            var overrides = new ProgramOverrideConfig(ref config);
            var panel = new TagThresholdControl();
            int changes = 0;
            panel.SettingsChanged += (s, e) => changes++;
            using (var form = new Form())
            {
                var others = new Control[] { new MachineStatusControl(), new CountersControl(), new SpindleFeedRapidControl(), new DigitalIOControl(), new ProgramOverrideControl() };
                form.Controls.Add(panel);
                form.Controls.AddRange(others);
                // Binding happens after the handler is attached and the form is shown, so any
                // event raised while filling the controls would be counted, and the zero check
                // below rules that out.
                form.Show();
                panel.Bind(ref thresholds, 0);
                ((MachineStatusControl)others[0]).Bind(ref machine);
                ((CountersControl)others[1]).Bind(ref counters);
                ((SpindleFeedRapidControl)others[2]).Bind(ref spindle);
                ((DigitalIOControl)others[3]).Bind(ref digitalIO, 0);
                ((ProgramOverrideControl)others[4]).Bind(ref overrides);
                Assert.Equal(0, changes);

                // The first check box, highlight text box and numeric box found belong to
                // threshold row 0, the row bound above.
                Descendants(panel).OfType<CheckBox>().First().Checked = true;
                Descendants(panel).OfType<HighlightTextBox>().First().Text = "SELECT LOAD";
                Descendants(panel).OfType<NumericUpDown>().First().Value = 12;
            }
            Assert.True(thresholds[0].Enabled);
            Assert.Equal("SELECT LOAD", thresholds[0].Tag);
            Assert.Equal(12u, thresholds[0].ThresholdDelta);
            // Each of the three edits must raise exactly one SettingsChanged.
            Assert.Equal(3, changes);
        }

        [Fact]
        public void TickingACommentRowUnlocksItsEditors()
        {
            var device = new DeviceConfig();
            var config = new CommentConfig(ref device);
            var panel = new CommentsControl();
            using (var form = new Form())
            {
                form.Controls.Add(panel);
                form.Show();
                panel.Bind(ref config);
                ((CheckBox)Descendants(panel).Single(c => c.Name == "CommentEnableCheckBox2")).Checked = true;
                ((CheckBox)Descendants(panel).Single(c => c.Name == "ProgramNumberEnableCheckBox")).Checked = true;
                // Ticking row 2 enables its start and end editors, and ticking the program-number
                // box enables its number field. Row 1's start box stays disabled because its own
                // box was never ticked.
                Assert.True(Descendants(panel).Single(c => c.Name == "CommentStartTextBox2").Enabled);
                Assert.True(Descendants(panel).Single(c => c.Name == "CommentEndTextBox2").Enabled);
                Assert.True(Descendants(panel).Single(c => c.Name == "ProgramNumberNumericUpDown").Enabled);
                Assert.False(Descendants(panel).Single(c => c.Name == "CommentStartTextBox1").Enabled);
            }
            // Control names count rows from 1 while Entries is zero-based, so the ticked
            // CommentEnableCheckBox2 appears as Entries[1].
            Assert.True(config.Entries[1].Enabled);
        }

        private static System.Collections.Generic.IEnumerable<Control> Descendants(Control control)
        {
            // Yields each child and then that child's descendants, in pre-order, and recurses once
            // per nesting level.
            return control.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c)));
        }
    }
}
