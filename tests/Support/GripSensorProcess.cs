// Test helper: the grip-force sensor stand-in (stubs/GripSensor/grip_sensor.py) started as a process of its own.
using System;
using System.Diagnostics;
using System.IO;

namespace TestSupport
{
    /// <summary>The sensor on the first free /dev/ttyUSB&lt;N&gt;, sending the pairs of a data file of its own that Write rewrites.</summary>
    public sealed class GripSensorProcess : IDisposable
    {
        public readonly string DataPath = Path.GetTempFileName();
        public readonly string PortName;
        private readonly Process m_Process;

        public GripSensorProcess(string data)
        {
            Write(data);
            string script = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "grip_sensor.py");
            m_Process = Process.Start(new ProcessStartInfo("/usr/bin/python3", $"\"{script}\" \"{DataPath}\"")
                                      { UseShellExecute = false, RedirectStandardOutput = true });
            PortName = m_Process.StandardOutput.ReadLine() ?? throw new InvalidOperationException("The sensor stand-in did not start");
        }

        /// <summary>Replaces the data file in one step, so the sensor never reads half of it.</summary>
        public void Write(string data)
        {
            string next = DataPath + ".next";
            File.WriteAllText(next, data);
            File.Replace(next, DataPath, null);
        }

        public void Dispose()
        {
            m_Process.Kill();
            m_Process.WaitForExit();
            File.Delete(PortName);
            File.Delete(DataPath);
        }
    }
}
