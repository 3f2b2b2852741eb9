// Stand-in for the monitoring host program (the host is not part of this repository): it loads one
// plug-in assembly and does the host's part, either polling its terminal or showing its settings control.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_GUI;

namespace PluginHost
{
    public static class Program
    {
        private const string Usage =
            "usage: PluginHost.exe <plug-in dll> <settings.xml> [--config] [--seconds N] [--enterprise] [--close-after N]";

        [STAThread]
        public static int Main(string[] args)
        {
            var positional = new List<string>();
            bool configure = false, enterprise = false;
            int seconds = 5, closeAfter = 0;
            for (int i = 0; i < args.Length; i++)
            {
                switch (args[i])
                {
                    case "--config": configure = true; break;
                    case "--enterprise": enterprise = true; break;
                    case "--seconds": seconds = NumberAfter(args, ref i); break;
                    case "--close-after": closeAfter = NumberAfter(args, ref i); break;
                    default: positional.Add(args[i]); break;
                }
            }
            if (positional.Count != 2 || seconds < 0 || closeAfter < 0 || positional.Any(a => a.StartsWith("--")))
            {
                Console.Error.WriteLine(Usage);
                return 2;
            }
            string settingsPath = positional[1];

            IPluginFactory factory = CreateFactory(Path.GetFullPath(positional[0]));
            PluginInformation info = factory.GetProtocolInformation();
            Console.WriteLine("Name: {0}", info.Name);
            Console.WriteLine("Details: {0}", info.Details);
            Console.WriteLine("Style: {0}", info.Style);
            Console.WriteLine("Icon: {0}", info.Icon == null ? "none" : info.Icon.Width + "x" + info.Icon.Height);

            DeviceConfig config = File.Exists(settingsPath) ? DeviceConfig.Load(settingsPath) : new DeviceConfig();
            int exitCode = configure
                ? Configure(factory.GetConfigControl(), config, settingsPath, enterprise, closeAfter)
                : Poll(factory.GetTerminal(), config, enterprise, seconds);
            // A terminal may leave its poll thread running; the host ends the process here.
            Environment.Exit(exitCode);
            return exitCode;
        }

        private static int NumberAfter(string[] args, ref int i)
        {
            int value;
            return ++i < args.Length && int.TryParse(args[i], out value) ? value : -1;
        }

        private static IPluginFactory CreateFactory(string path)
        {
            Assembly assembly = Assembly.LoadFrom(path);
            Type[] types;
            try
            {
                types = assembly.GetTypes();
            }
            catch (ReflectionTypeLoadException e)
            {
                types = e.Types.Where(t => t != null).ToArray();
            }
            Type factoryType = types.FirstOrDefault(t => typeof(IPluginFactory).IsAssignableFrom(t) && t.IsClass && !t.IsAbstract);
            if (factoryType == null)
            {
                throw new InvalidOperationException("No IPluginFactory in " + path);
            }
            return (IPluginFactory)Activator.CreateInstance(factoryType);
        }

        private static int Poll(ITerminal terminal, DeviceConfig config, bool enterprise, int seconds)
        {
            terminal.Enterprise = enterprise;
            terminal.MessageReceived += (sender, e) => Console.WriteLine("MSG " + e.Message);
            terminal.LogError += (sender, e) => Console.WriteLine("ERR " + e.Message);
            terminal.LogTrace += (sender, e) => Console.WriteLine("TRC " + e.Message);
            Console.WriteLine("LoadSettings: {0}", terminal.LoadSettings(config));
            Console.WriteLine("Connect: {0}", terminal.Connect());
            Thread.Sleep(TimeSpan.FromSeconds(seconds));
            Console.WriteLine("Disconnect: {0}", terminal.Disconnect());
            return 0;
        }

        private static int Configure(IConfigControl configControl, DeviceConfig config, string settingsPath, bool enterprise, int closeAfter)
        {
            var control = (Control)configControl;
            configControl.LoadConfiguration(config, enterprise);
            int result = 1;
            using (var form = new Form { Text = "Plug-in settings: " + settingsPath, ClientSize = control.Size })
            {
                control.Dock = DockStyle.Fill;
                form.Controls.Add(control);
                form.FormClosing += (sender, e) =>
                {
                    if (configControl.IsSettingsValid())
                    {
                        configControl.FinalConfiguration(config).Save(settingsPath);
                        Console.WriteLine("saved");
                        result = 0;
                    }
                    else
                    {
                        Console.WriteLine("refused: settings not valid");
                    }
                };
                if (closeAfter > 0)
                {
                    var timer = new System.Windows.Forms.Timer { Interval = closeAfter * 1000 };
                    timer.Tick += (sender, e) => { timer.Stop(); form.Close(); };
                    timer.Start();
                }
                Application.Run(form);
            }
            return result;
        }
    }
}
