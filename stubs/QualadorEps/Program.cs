// Stand-in for the controller server eps.exe that 032 (PelveZo) starts, and the Qualador controller behind it.
// Reads "portnumber = N" from the INI file named on its command line, listens on 127.0.0.1:N and answers the text
// protocol line by line: "0||" -> "1|1|PROTOCOL VERSION|0|0"; "2|VAR|path||" -> "2|value|" with VAR's value from the
// variables file (NAME=value lines, read again on every request; a name not listed has an empty value). The file is
// $QUALADOR_VARIABLES, else variables.txt in the working directory; without it the controller does not answer: "-1|3|".
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace QualadorEps
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            string portLine = File.ReadAllLines(args[0]).First(l => l.Trim().StartsWith("portnumber"));
            var listener = new TcpListener(IPAddress.Loopback, int.Parse(portLine.Split('=')[1].Trim()));
            listener.Start();
            while (true)
            {
                TcpClient client = listener.AcceptTcpClient();
                new Thread(() => Serve(client)).Start();
            }
        }

        private static void Serve(TcpClient client)
        {
            try
            {
                using (client)
                {
                    NetworkStream stream = client.GetStream();
                    var reader = new StreamReader(stream, Encoding.ASCII);
                    string request;
                    while ((request = reader.ReadLine()) != null)
                    {
                        string[] fields = request.Split('|');
                        string reply = fields[0] == "0" ? "1|1|PROTOCOL VERSION|0|0" : Read(fields[1]);
                        byte[] data = Encoding.ASCII.GetBytes(reply + "\n");
                        stream.Write(data, 0, data.Length);
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        private static string Read(string variable)
        {
            string path = Environment.GetEnvironmentVariable("QUALADOR_VARIABLES") ?? "variables.txt";
            if (!File.Exists(path))
            {
                return "-1|3|";
            }
            string line = File.ReadAllLines(path).FirstOrDefault(l => l.Split('=')[0].Trim() == variable);
            return "2|" + (line == null ? string.Empty : line.Substring(line.IndexOf('=') + 1).Trim()) + "|";
        }
    }
}
