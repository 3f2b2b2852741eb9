/*
 * Calls the FOCAS declarations the backup uses against a CNC described in a temporary file. The
 * test opens a handle with cnc_allclibhndl3, reads macros 100 to 102 with cnc_rdmacro, and frees
 * the handle. The constructor points FWLIB_STANDIN_FILE at that file, and Dispose deletes it.
 */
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
            // 10 is the timeout argument, and the handle comes back through ref.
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
                // The length passed is ODBM's marshalled size; 0 means success.
                Assert.Equal(0, FWLIB32.cnc_rdmacro(handle, variable, (short)Marshal.SizeOf(odbm), ref odbm));
                // Four integer and eight decimal digits: 12.5 gives "0012.50000000", -3 gives
                // "-0003.00000000" with the sign ahead of the digits, and 102, which has no value,
                // gives "NaN".
                values.Add(odbm.ToFixedLengthString(4, 8));
            }
            Assert.Equal(new[] { "0012.50000000", "-0003.00000000", "NaN" }, values);
            // Freeing the handle must also return 0.
            Assert.Equal(0, FWLIB32.cnc_freelibhndl(handle));
        }
    }
}
