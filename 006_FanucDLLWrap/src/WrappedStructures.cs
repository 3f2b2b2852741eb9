using System.Globalization;
using System.Runtime.InteropServices;

namespace FanucDLLWrap.WrappedStructures
{
    /// <summary>
    /// Result codes of the FOCAS calls; the negative codes are the ones the callers' messages name.
    /// </summary>
    public enum HandleResult : short
    {
        Ok = 0,
        HandleSuccess = 0,
        BindFailure = 3,
        ResouceAllocationFailure = -3,
        UnknownError = -8,
        NoDLLForCNCSeries = -15,
        SocketCommunicationError = -16,
        BoardProtocolError = -17,
        HandleCommunicationFailure = -253,
        MalformedAddress = -254,
        NullHandle = -255
    }

    /// <summary>
    /// Results of cnc_setpath; a caught exception in SetPath is reported as 1.
    /// </summary>
    public enum PathChangeStatus : short
    {
        PathSetSuccessfully = 0,
        PathSetUnssucessfully = 1,
        NoPathWithNumExist = 3,
        CommError = -16
    }

    public enum MachineSeries
    {
        Unknown,
        Series_150i,
        Series_160i_180i_210i_0i_A_B_C_Power_Mate_i_only_Ethernet,
        Series_300i_0i_D,
        Series_31i,
        Series_32i
    }

    public enum PMCAddressType : short
    {
        G = 0
    }

    public enum PMCUnitType
    {
    }

    /// <summary>
    /// One macro variable: its value is mcr_val / 10^dec_val; a negative dec_val means it holds no value.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    public struct ODBM
    {
        public short datano;
        public short dummy;
        public int mcr_val;
        public short dec_val;

        /// <summary>
        /// The value with at least integerDigits integer digits and exactly decimalDigits decimals, "NaN" when empty.
        /// </summary>
        public string ToFixedLengthString(int integerDigits, int decimalDigits)
        {
            if (dec_val < 0)
            {
                return "NaN";
            }
            decimal value = mcr_val;
            for (int i = 0; i < dec_val; i++)
            {
                value /= 10;
            }
            return value.ToString(new string('0', integerDigits) + "." + new string('0', decimalDigits), CultureInfo.InvariantCulture);
        }
    }

    [StructLayout(LayoutKind.Sequential)]
    public struct ODBVINFO
    {
        public short use_no1;
        public short use_no2;
    }

    /// <summary>
    /// pmc_rdpmcrng is called with a length of 10: the range header, then the data.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Size = 10)]
    public struct IODBPMC
    {
        public short type_a;
        public short type_d;
        public short datano_s;
        public short datano_e;
        public byte cdata;
    }

    [StructLayout(LayoutKind.Sequential)]
    public struct ODBACT
    {
        public int data;
    }

    [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Ansi)]
    public struct MSG
    {
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 256)]
        public string data;
    }

    [StructLayout(LayoutKind.Sequential)]
    public struct IODBGNRL
    {
        public short sgnal;
    }

    [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Ansi)]
    public struct IODBRDNA
    {
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 16)] public string sgnl1_name;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 16)] public string sgnl2_name;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 16)] public string sgnl3_name;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 16)] public string sgnl4_name;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 16)] public string sgnl5_name;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 16)] public string sgnl6_name;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 16)] public string sgnl7_name;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 16)] public string sgnl8_name;
    }

    /// <summary>
    /// cnc_loadtorq is called with a length of 6: two header words, then one load value.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    public struct ODBLOAD
    {
        public short datano;
        public short type;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 1)]
        public short[] data;
    }

    [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Ansi)]
    public struct ODBSYS
    {
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)]
        public char[] max_axis;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 2)]
        public char[] cnc_type;
    }

    // Named only by the declarations: nothing reads their fields.
    public struct ODBEXEPRG { }
    public struct IODBSGNL15 { }
    public struct IODBSGNL16 { }
    public struct ODBSTSeries31i { }
    public struct ODBSTSeries16 { }
    public struct ODBSTSeries15 { }
    public struct ODBST2 { }
    public struct ODBERR { }
    public struct ODBPMCALM { }
    public struct ODBALM { }
    public struct ODBALMMSG { }
    public struct ODBALMMSG2 { }
    public struct ODBAXIS { }
    public struct IODBPSD { }
    public struct IODBZOFS { }
    public struct ODBEXEM { }
}
