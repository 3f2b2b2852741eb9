// Test helper: stubs/ModbusSlave started as a process of its own.
using System;
using System.Diagnostics;
using System.IO;
using System.Net.Sockets;
using System.Threading;

namespace TestSupport
{
    /// <summary>The slave of stubs/ModbusSlave on a loopback port, seeded from a file of its own that Seed rewrites.</summary>
    public sealed class ModbusSlave : IDisposable
    {
        public readonly string SeedPath = Path.GetTempFileName();
        public readonly int Port;
        private readonly Process m_Process;

        public ModbusSlave(string seed, int port = 0, string arguments = "")
        {
            File.WriteAllText(SeedPath, seed);
            Port = port != 0 ? port : Ports.Free();
            string script = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "modbus_slave.py");
            var start = new ProcessStartInfo("/usr/bin/python3", $"\"{script}\" \"{SeedPath}\" --port {Port} {arguments}")
            {
                UseShellExecute = false,
                RedirectStandardError = true,
            };
            m_Process = Process.Start(start);
            m_Process.ErrorDataReceived += (s, e) => { };
            m_Process.BeginErrorReadLine();
            var stopwatch = Stopwatch.StartNew();
            while (!Listening())
            {
                if (m_Process.HasExited || stopwatch.ElapsedMilliseconds > 15000)
                    throw new InvalidOperationException("The Modbus slave did not start on port " + Port);
                Thread.Sleep(100);
            }
        }

        public void Seed(string seed)
        {
            File.WriteAllText(SeedPath, seed);
        }

        private bool Listening()
        {
            try
            {
                using (new TcpClient("127.0.0.1", Port))
                    return true;
            }
            catch (SocketException)
            {
                return false;
            }
        }

        public void Dispose()
        {
            if (!m_Process.HasExited)
                m_Process.Kill();
            m_Process.WaitForExit();
            File.Delete(SeedPath);
        }
    }
}
