/*
 * Checks that events of the wrapped LSV2 control reach handlers added on the wrapper. The
 * constructor writes a controller file, points LSV2_CONTROL_FILE at it and creates the control;
 * the test then connects, deletes the file and expects an empty reply and ConnectionLost raised
 * with the wrapper as sender.
 */
using System;
using System.IO;
using AxLSV2CTRL_3Lib;
using Xunit;

namespace AxLSV2CTRL_3Lib.Tests
{
    /// <summary>
    /// The wrapper as 016 drives it, against the control stand-in (stubs/LSV2Control) and the controller file it reads.
    /// </summary>
    public class AxLSV2ctl3Tests : IDisposable
    {
        private readonly string m_File = Path.GetTempFileName();
        private readonly AxLSV2ctl3 m_Control = new AxLSV2ctl3();

        public AxLSV2ctl3Tests()
        {
            File.WriteAllText(m_File, "IPAddress=127.0.0.1\n1=4: Automatic\n2=7: Idle\nVersionTNC=TNC 640\n");
            Environment.SetEnvironmentVariable("LSV2_CONTROL_FILE", m_File);
            m_Control.CreateControl();
            m_Control.IPAddress = "127.0.0.1";
        }

        public void Dispose()
        {
            File.Delete(m_File);
        }

        [Fact]
        public void TheControlsEventsReachTheWrappersHandlers()
        {
            object sender = null;
            m_Control.ConnectionLost += (s, e) => sender = s;
            Assert.True(m_Control.Connect());
            // Without the file the next read fails; the later File.Delete in Dispose does not
            // throw for a missing file.
            File.Delete(m_File);
            Assert.Equal(string.Empty, m_Control.ReceiveDNCInfo(2, 0));
            Assert.Same(m_Control, sender);
        }
    }
}
