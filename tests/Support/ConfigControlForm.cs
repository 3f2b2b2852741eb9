// Test helper: a plug-in's settings control shown as the host's settings dialog shows it.
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace TestSupport
{
    /// <summary>The factory's settings control on a shown form (a plain one unless given), counting its changes.</summary>
    public sealed class ConfigControlForm
    {
        public readonly IConfigControl Config;
        public readonly Control Control;
        public readonly Form Form;
        /// <summary>How often the control raised SettingsChanged.</summary>
        public int Changes;

        public ConfigControlForm(IPluginFactory factory, Form form = null)
        {
            Config = factory.GetConfigControl();
            Control = (Control)Config;
            Config.SettingsChanged += (s, e) => Changes++;
            Form = form ?? new Form();
            Form.Controls.Add(Control);
            Form.Show();
        }

        /// <summary>Every control below <paramref name="control"/>, each before its own children.</summary>
        public static IEnumerable<Control> Descendants(Control control)
        {
            return control.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c)));
        }

        /// <summary>
        /// Clicks <paramref name="button"/>, which opens the regex test dialog, and closes the dialog with OK after
        /// entering <paramref name="template"/> and <paramref name="sample"/>; returns its pattern|template|sample as shown.
        /// </summary>
        public static string AnswerRegexTest(Button button, string template, string sample)
        {
            string shown = null;
            var timer = new Timer { Interval = 200 };
            timer.Tick += (s, e) =>
            {
                timer.Stop();
                RegexTestForm dialog = Application.OpenForms.OfType<RegexTestForm>().Single();
                shown = dialog.Pattern + "|" + dialog.Template + "|" + dialog.Sample;
                dialog.Template = template;
                dialog.Sample = sample;
                dialog.DialogResult = DialogResult.OK;
            };
            timer.Start();
            button.PerformClick();
            return shown;
        }

        /// <summary>The control's final settings, saved to a file and loaded again as the host keeps them.</summary>
        public DeviceConfig Saved(DeviceConfig settings)
        {
            string path = Path.GetTempFileName();
            Config.FinalConfiguration(settings).Save(path);
            DeviceConfig saved = DeviceConfig.Load(path);
            File.Delete(path);
            return saved;
        }
    }
}
