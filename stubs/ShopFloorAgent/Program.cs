// Stand-in for the shop-floor agent (a program that runs the machines' drivers and commands machines; not part of
// this repository) that the "Secure" plug-ins reach through SecureWrap. It answers configure, probe and response
// requests from a data file read again on every request, so rewriting the file changes what the machine reports.
// Protocol and data file: README, stubs/ShopFloorAgent.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace ShopFloorAgent
{
    public static class Program
    {
        private const string Usage = "usage: ShopFloorAgent.exe --port N --data <file>";
        private static readonly string[] Special = { "PROBE", "MESSAGE", "LINE", "CONFIGURE" };
        private static readonly object s_Lock = new object();
        private static string s_DataPath;
        // The configured data elements (key -> tag); null while the agent holds no configuration.
        private static Dictionary<string, string> s_DataElements;
        // How many LINE entries (operator input) probes have handed on; each is handed on once.
        private static int s_LinesServed;

        public static int Main(string[] args)
        {
            int port = 0;
            for (int i = 0; i + 1 < args.Length; i += 2)
            {
                switch (args[i])
                {
                    case "--port": int.TryParse(args[i + 1], out port); break;
                    case "--data": s_DataPath = args[i + 1]; break;
                    default: port = 0; i = args.Length; break;
                }
            }
            if (port <= 0 || s_DataPath == null || args.Length != 4)
            {
                Console.Error.WriteLine(Usage);
                return 2;
            }

            var listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            Console.WriteLine("agent on 127.0.0.1:{0}, data {1}", port, Path.GetFullPath(s_DataPath));
            while (true)
            {
                TcpClient client = listener.AcceptTcpClient();
                new Thread(() => Serve(client)) { IsBackground = true }.Start();
            }
        }

        private static void Serve(TcpClient client)
        {
            try
            {
                using (client)
                {
                    var reader = new StreamReader(client.GetStream(), Encoding.UTF8);
                    var writer = new StreamWriter(client.GetStream(), new UTF8Encoding(false)) { NewLine = "\n", AutoFlush = true };
                    for (string line = reader.ReadLine(); line != null; line = reader.ReadLine())
                    {
                        var elements = new List<string[]>();
                        for (string element = line == "CONFIGURE" ? reader.ReadLine() : ""; !string.IsNullOrEmpty(element); element = reader.ReadLine())
                        {
                            elements.Add(element.Split('\t'));
                        }
                        List<string> answer;
                        lock (s_Lock)
                        {
                            answer = Answer(line.Split('\t'), elements, ReadData());
                        }
                        Console.WriteLine("{0}{1} -> {2}", line.Replace('\t', ' '),
                            string.Concat(elements.Select(e => " " + e[1] + "=" + (e.Length > 2 ? e[2] : ""))), answer[0].Replace('\t', ' '));
                        answer.ForEach(writer.WriteLine);
                        writer.WriteLine();
                    }
                }
            }
            catch (Exception e)
            {
                Console.WriteLine("connection ended: {0}", e.Message);
            }
        }

        private static List<string> Answer(string[] request, List<string[]> elements, List<KeyValuePair<string, string>> data)
        {
            List<string[]> values = data.Where(d => !Special.Contains(d.Key)).Select(d => ValueAndQuality(d.Key, d.Value)).ToList();
            string tag = null;
            int index;
            switch (request[0])
            {
                case "CONFIGURE":
                    string result = Setting(data, "CONFIGURE", "CONFIGURE_OK");
                    s_DataElements = result.Contains("FAIL") ? null
                        : elements.Where(e => e[0] == "D" && e.Length > 2).GroupBy(e => e[1]).ToDictionary(g => g.Key, g => g.Last()[2]);
                    return new List<string> { result };
                case "PROBE":
                    if (s_DataElements == null)
                    {
                        return new List<string> { "NOT_CONFIGURED\tthe agent holds no configuration" };
                    }
                    var probe = new List<string> { Setting(data, "PROBE", "PROBE_OK") + "\t" + Setting(data, "MESSAGE", "") };
                    List<string> lines = data.Where(d => d.Key == "LINE" && d.Value.Length > 0).Select(d => d.Value).ToList();
                    probe.AddRange(lines.Skip(lines.Count < s_LinesServed ? 0 : s_LinesServed));
                    s_LinesServed = lines.Count;
                    return probe;
                case "RESPONSE":
                    string[] value = s_DataElements != null && request.Length > 1 && s_DataElements.TryGetValue(request[1], out tag)
                        ? values.FirstOrDefault(v => v[0] == tag) : null;
                    return new List<string> { value == null ? "NONE" : "OK\t" + value[1] + "\t" + value[2] };
                case "RESPONSEAT":
                    index = request.Length > 1 && int.TryParse(request[1], out index) ? index : -1;
                    bool found = s_DataElements != null && index >= 0 && index < values.Count;
                    return new List<string> { found ? "OK\t" + string.Join("\t", values[index]) : "NONE" };
                default:
                    return new List<string> { "UNKNOWN" };
            }
        }

        /// <summary>The data file's "name=value" lines in order ('#' starts a comment line).</summary>
        private static List<KeyValuePair<string, string>> ReadData()
        {
            return File.ReadAllLines(s_DataPath)
                .Where(l => l.Contains('=') && !l.TrimStart().StartsWith("#"))
                .Select(l => new KeyValuePair<string, string>(l.Substring(0, l.IndexOf('=')).Trim(), l.Substring(l.IndexOf('=') + 1).Trim()))
                .ToList();
        }

        private static string Setting(List<KeyValuePair<string, string>> data, string name, string otherwise)
        {
            string value = data.Where(d => d.Key == name).Select(d => d.Value).FirstOrDefault();
            return string.IsNullOrEmpty(value) ? otherwise : value;
        }

        /// <summary>"value" or "value|quality"; the quality is CURRENT unless given.</summary>
        private static string[] ValueAndQuality(string name, string text)
        {
            int bar = text.LastIndexOf('|');
            return bar < 0 ? new[] { name, text, "CURRENT" } : new[] { name, text.Substring(0, bar), text.Substring(bar + 1) };
        }
    }
}
