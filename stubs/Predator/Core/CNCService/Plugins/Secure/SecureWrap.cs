// Stand-in for the monitoring host's library (the host is not part of this repository): SecureWrap, the link of the
// "Secure" plug-ins (036-040) to the shop-floor agent. It speaks the line protocol of stubs/ShopFloorAgent over TCP:
// a request is a line (CONFIGURE is followed by its element lines and an empty line), an answer is lines ended by an
// empty line. See the README (stubs/ShopFloorAgent).
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Text;

namespace Predator.CNCService.Plugins.Secure
{
    /// <summary>
    /// One connection at a time. Protocol and data elements gather until Configure sends them to the agent, which
    /// keeps them across connections; Probe asks the machine's state; GetResponse/GetResponseAt read one value.
    /// </summary>
    public static class SecureWrap
    {
        private const int TimeoutInMilliseconds = 10000;
        private const string NotConfigured = "NOT_CONFIGURED";

        private static readonly object s_Lock = new object();
        private static readonly List<string> s_Elements = new List<string>();
        private static TcpClient s_Client;
        private static StreamReader s_Reader;
        private static StreamWriter s_Writer;
        private static string s_ProbeLine, s_Status, s_Message;

        public static bool Connect(string address, uint port)
        {
            lock (s_Lock)
            {
                Disconnect();
                var client = new TcpClient { ReceiveTimeout = TimeoutInMilliseconds, SendTimeout = TimeoutInMilliseconds };
                try
                {
                    client.Connect(address, (int)port);
                }
                catch (SocketException)
                {
                    client.Close();
                    return false;
                }
                s_Client = client;
                s_Reader = new StreamReader(client.GetStream(), Encoding.UTF8);
                s_Writer = new StreamWriter(client.GetStream(), new UTF8Encoding(false)) { NewLine = "\n", AutoFlush = true };
                return true;
            }
        }

        public static void Disconnect()
        {
            lock (s_Lock)
            {
                if (s_Client != null)
                {
                    s_Client.Close();
                    s_Client = null;
                }
            }
        }

        public static bool AddProtocolElement(string key, string value)
        {
            return Add("P\t" + key + "\t", value);
        }

        public static bool AddProtocolElement(RequestTag tag)
        {
            return AddProtocolElement(tag.Key, tag.Value);
        }

        public static bool AddDataElement(string key, string tag, string type)
        {
            return Add("D\t" + key + "\t", tag + "\t" + type);
        }

        public static bool AddDataElement(RequestTag tag)
        {
            return AddDataElement(tag.Key, tag.Value, "STR");
        }

        /// <summary>
        /// Sends the gathered elements (then forgets them) and writes the agent's answer into <paramref name="result"/>
        /// as ASCII ended by a zero byte; false when nothing answered or the answer holds ProbeStatus.ConfigureFail.
        /// </summary>
        public static bool Configure(byte[] result, short size)
        {
            lock (s_Lock)
            {
                List<string> answer = Request("CONFIGURE", s_Elements);
                s_Elements.Clear();
                if (answer == null || answer.Count == 0)
                {
                    return false;
                }
                byte[] text = Encoding.ASCII.GetBytes(answer[0]);
                int length = Math.Max(0, Math.Min(text.Length, Math.Min(size, result.Length) - 1));
                Array.Copy(text, result, length);
                result[length] = 0;
                return !answer[0].Contains(ProbeStatus.ConfigureFail);
            }
        }

        /// <summary>The status text, then the machine's lines; null when the agent did not answer.</summary>
        public static string[] Probe()
        {
            lock (s_Lock)
            {
                List<string> answer = Request("PROBE", null);
                s_ProbeLine = s_Status = s_Message = null;
                if (answer == null || answer.Count == 0)
                {
                    return null;
                }
                string[] status = answer[0].Split(new[] { '\t' }, 2);
                s_ProbeLine = answer[0];
                s_Status = status[0];
                s_Message = status.Length > 1 ? status[1] : string.Empty;
                answer[0] = s_Status;
                return answer.ToArray();
            }
        }

        public static bool Probe(out string[] output)
        {
            output = Probe();
            return output != null;
        }

        /// <summary>The last probe: its answer line, its status text and message.</summary>
        public static ResponseStatusEnum GetResponseStatus(out string output, out string status, out string message)
        {
            lock (s_Lock)
            {
                output = s_ProbeLine ?? string.Empty;
                status = s_Status ?? string.Empty;
                message = s_Message ?? string.Empty;
                if (s_Status == null)
                {
                    return ResponseStatusEnum.NullPointer;
                }
                if (s_Status.Contains(ProbeStatus.ProbeOK))
                {
                    return ResponseStatusEnum.OK;
                }
                return s_Status == NotConfigured ? ResponseStatusEnum.ConfigurationFail : ResponseStatusEnum.NoSecureObject;
            }
        }

        /// <summary>The value of the data element configured under <paramref name="key"/>; false (and empty texts) when there is none.</summary>
        public static bool GetResponse(string key, out string value, out string quality)
        {
            string[] fields = Answer("RESPONSE\t" + key, 2);
            value = fields == null ? string.Empty : fields[1];
            quality = fields == null ? string.Empty : fields[2];
            return fields != null;
        }

        /// <summary>The machine's response number <paramref name="index"/> (from 0): its name, value and quality.</summary>
        public static bool GetResponseAt(int index, out string key, out string value, out string quality)
        {
            string[] fields = Answer("RESPONSEAT\t" + index, 3);
            key = fields == null ? string.Empty : fields[1];
            value = fields == null ? string.Empty : fields[2];
            quality = fields == null ? string.Empty : fields[3];
            return fields != null;
        }

        private static bool Add(string prefix, string value)
        {
            lock (s_Lock)
            {
                s_Elements.RemoveAll(e => e.StartsWith(prefix, StringComparison.Ordinal));
                s_Elements.Add(prefix + value);
                return true;
            }
        }

        /// <summary>An answer "OK", then <paramref name="count"/> tab-separated fields; null for any other answer.</summary>
        private static string[] Answer(string command, int count)
        {
            lock (s_Lock)
            {
                List<string> answer = Request(command, null);
                string[] fields = answer == null || answer.Count == 0 ? null : answer[0].Split('\t');
                return fields != null && fields.Length == count + 1 && fields[0] == "OK" ? fields : null;
            }
        }

        private static List<string> Request(string command, List<string> lines)
        {
            if (s_Client == null)
            {
                return null;
            }
            try
            {
                s_Writer.WriteLine(command);
                if (lines != null)
                {
                    lines.ForEach(s_Writer.WriteLine);
                    s_Writer.WriteLine();
                }
                var answer = new List<string>();
                for (string line = s_Reader.ReadLine(); line != string.Empty; line = s_Reader.ReadLine())
                {
                    if (line == null)
                    {
                        throw new IOException("The agent closed the connection.");
                    }
                    answer.Add(line);
                }
                return answer;
            }
            catch (IOException)
            {
                Disconnect();
                return null;
            }
        }
    }
}
