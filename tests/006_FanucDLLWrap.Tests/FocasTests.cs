using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using FanucDLLWrap.WrappedStructures;
using Xunit;
using FWLIB32 = FanucDLLWrap.FanucFocasDLLWrap;

namespace FanucDLLWrap.Tests
{
    /// <summary>
    /// The FOCAS calls 005's backup makes, through 006's declarations, against the stand-in CNC (stubs/fwlib).
    /// </summary>
    public class FocasTests : IDisposable
    {
        private readonly string m_File = Path.GetTempFileName();

        public FocasTests()
        {
            File.WriteAllText(m_File, "address 127.0.0.1 8193\n100 12.5\n101 -3\n102\n");
            Environment.SetEnvironmentVariable("FWLIB_STANDIN_FILE", m_File);
        }

        public void Dispose()
        {
            File.Delete(m_File);
        }

        private static ushort Connect()
        {
            ushort handle = 0;
            Assert.Equal(HandleResult.HandleSuccess, (HandleResult)FWLIB32.cnc_allclibhndl3("127.0.0.1", 8193, 10, ref handle));
            return handle;
        }

        [Fact]
        public void ReadingARangeGivesTheCncValuesInFixedLength()
        {
            ushort handle = Connect();
            var values = new List<string>();
            for (short variable = 100; variable <= 102; variable++)
            {
                var odbm = new ODBM();
                Assert.Equal(0, FWLIB32.cnc_rdmacro(handle, variable, (short)Marshal.SizeOf(odbm), ref odbm));
                values.Add(odbm.ToFixedLengthString(4, 8));
            }
            Assert.Equal(new[] { "0012.50000000", "-0003.00000000", "NaN" }, values);
            Assert.Equal(0, FWLIB32.cnc_freelibhndl(handle));
        }

        [Fact]
        public void WritingChangesTheCncFile()
        {
            ushort handle = Connect();
            // 0 with -1 decimals is 005's trigger reset: the variable is left empty.
            Assert.Equal(0, FWLIB32.cnc_wrmacro(handle, 100, 10, 0, -1));
            Assert.Equal(0, FWLIB32.cnc_wrmacro(handle, 101, 10, 1234, 2));
            FWLIB32.cnc_freelibhndl(handle);
            Assert.Equal(new[] { "address 127.0.0.1 8193", "100", "101 12.34", "102" }, File.ReadAllLines(m_File));
        }

        [Fact]
        public void SetPathReportsAPathTheCncLacks()
        {
            ushort handle = Connect();
            Assert.Equal((short)PathChangeStatus.PathSetSuccessfully, FWLIB32.SetPath(handle, 1));
            Assert.Equal((short)PathChangeStatus.NoPathWithNumExist, FWLIB32.SetPath(handle, 2));
            FWLIB32.cnc_freelibhndl(handle);
        }
    }
}
