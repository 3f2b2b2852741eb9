// Test helper: stubs/HttpDevice started as a process of its own.
using System;
using System.Diagnostics;
using System.IO;

namespace TestSupport
{
    /// <summary>stubs/HttpDevice serving a folder on a loopback port (a free one unless given), started once it listens.</summary>
    public sealed class HttpDeviceProcess : IDisposable
    {
        public readonly int Port;
        private readonly Process m_Process;

        public HttpDeviceProcess(string folder, int port = 0, string rootFile = null)
        {
            Port = port != 0 ? port : Ports.Free();
            string arguments = string.Format("\"{0}\" --port {1} --folder \"{2}\"", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HttpDevice.exe"), Port, folder);
            m_Process = Process.Start(new ProcessStartInfo("mono", rootFile == null ? arguments : arguments + " --root-file " + rootFile)
                                      { UseShellExecute = false, RedirectStandardOutput = true });
            m_Process.StandardOutput.ReadLine();
        }

        /// <summary>The text of <paramref name="file"/> with each (old, new) pair of <paramref name="replacements"/> replaced.</summary>
        public static string Edit(string file, params string[] replacements)
        {
            string text = File.ReadAllText(file);
            for (int i = 0; i + 1 < replacements.Length; i += 2)
            {
                text = text.Replace(replacements[i], replacements[i + 1]);
            }
            return text;
        }

        public void Dispose()
        {
            m_Process.Kill();
        }
    }
}
