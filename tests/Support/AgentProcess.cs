// Test helper: stubs/ShopFloorAgent started as a process of its own.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Threading;
using Xunit;

namespace TestSupport
{
    /// <summary>The shop-floor agent stand-in on a loopback port, answering from a data file the test writes.</summary>
    public sealed class AgentProcess : IDisposable
    {
        public readonly int Port;
        /// <summary>The lines the agent printed: one a request, with its answer.</summary>
        public readonly List<string> Output = new List<string>();
        private readonly string m_DataFile = Path.GetTempFileName();
        private readonly Process m_Process;

        /// <summary>On a free port.</summary>
        public AgentProcess(params string[] data)
            : this(Ports.Free(), data)
        {
        }

        public AgentProcess(int port, params string[] data)
        {
            Port = port;
            Write(data);
            var start = new ProcessStartInfo("mono", "\"" + typeof(ShopFloorAgent.Program).Assembly.Location + "\" --port " + Port + " --data \"" + m_DataFile + "\"")
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
            };
            m_Process = Process.Start(start);
            m_Process.OutputDataReceived += (s, e) => { if (e.Data != null) lock (Output) Output.Add(e.Data); };
            m_Process.BeginOutputReadLine();
            Assert.True(SpinWait.SpinUntil(() => { lock (Output) return Output.Count > 0; }, 10000), "the agent did not start");
        }

        /// <summary>Replaces the data file in one step, so the agent never reads it empty or cut short.</summary>
        public void Write(params string[] data)
        {
            File.WriteAllLines(m_DataFile + ".new", data);
            File.Replace(m_DataFile + ".new", m_DataFile, null);
        }

        public void Append(params string[] data)
        {
            File.AppendAllLines(m_DataFile, data);
        }

        /// <summary>How many output lines begin with <paramref name="start"/>.</summary>
        public int Count(string start)
        {
            lock (Output) return Output.Count(l => l.StartsWith(start));
        }

        public void Dispose()
        {
            m_Process.Kill();
            m_Process.WaitForExit();
            File.Delete(m_DataFile);
        }
    }
}
