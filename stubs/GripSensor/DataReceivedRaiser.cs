// Stand-in for the DataReceived event of System.IO.Ports.SerialPort, which Mono's SerialPort never raises (linked
// into 019 LanleRio, which starts it under Mono once its port is open): while that port stays open, a background
// thread calls the port's internal OnDataReceived whenever bytes wait to be read, which runs the DataReceived
// handlers as the framework's own event thread does.
using System;
using System.IO;
using System.IO.Ports;
using System.Reflection;
using System.Threading;

namespace GripSensor
{
    public static class DataReceivedRaiser
    {
        public static void Start(SerialPort port)
        {
            MethodInfo raise = typeof(SerialPort).GetMethod("OnDataReceived", BindingFlags.Instance | BindingFlags.NonPublic, null, new[] { typeof(SerialDataReceivedEventArgs) }, null);
            object[] chars = { Activator.CreateInstance(typeof(SerialDataReceivedEventArgs), BindingFlags.Instance | BindingFlags.NonPublic, null, new object[] { SerialData.Chars }, null) };
            Stream stream = port.BaseStream;
            new Thread(() =>
            {
                try
                {
                    // A port closed and opened again has a new stream, and a raiser of its own.
                    while (port.IsOpen && port.BaseStream == stream)
                    {
                        if (port.BytesToRead > 0)
                        {
                            raise.Invoke(port, chars);
                        }
                        else
                        {
                            Thread.Sleep(10);
                        }
                    }
                }
                catch (InvalidOperationException)
                {
                    // The port was closed between the check and the read.
                }
            }) { IsBackground = true, Name = "DataReceived" }.Start();
        }
    }
}
