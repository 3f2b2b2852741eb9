/*
 * Declares P/Invoke entry points into FWLIB32.dll and builds static helpers on them that read a
 * CNC controller and its PMC: feed and spindle values, override settings, operator messages, panel
 * lights, path and PMC counts, series detection and macro variable ranges. Each helper takes a
 * library handle the caller already holds, makes one or two native calls, and turns the outcome
 * into a HandleResult, a sentinel value or a null. Native calls sit in try/catch blocks under
 * HandleProcessCorruptedStateExceptions, so on .NET Framework an access violation raised inside
 * the library is caught and does not end the process. The helpers keep nothing between calls; the
 * only shared data is the MacroVariableRanges table, which is read and never written.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using System.Text;
using FanucDLLWrap.WrappedStructures;
using Predator.CNCService.Plugins;

namespace FanucDLLWrap
{
    /// <summary>
    /// Holds only static members, the extern declarations and the helpers built on them, so it is
    /// used without creating an instance. ExcludeFromCodeCoverage keeps it out of coverage figures,
    /// since its methods only do real work with the native library and a live controller present.
    /// </summary>
    [ExcludeFromCodeCoverage]
    public class FanucFocasDLLWrap
    {
        #region External DLL Calls

        /// <summary>
        /// Each extern returns the library's short status code, which the helpers compare with 0 or
        /// cast to HandleResult; structs pass by ref so the library fills memory the caller owns.
        /// Where EntryPoint is set, several C# names bind to one native function with different
        /// struct layouts, such as cnc_rdopnlsgnl15 and cnc_rdopnlsgnl16 or the three cnc_statinfo
        /// variants, so the caller picks the layout that fits the controller.
        /// </summary>
        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_setmactype(ushort FlibHndl, short macro_type);
        //int cnc_setmactype (unsigned short FlibHndl, short macro_type)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_rdmacroinfo(ushort FlibHndl, ref ODBVINFO mvinf);
        //int cnc_rdmacroinfo (unsigned short FlibHndl, ODBVINFO *mvinf)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short pmc_rdpmcrng(ushort flibHndl, short adr_type, short data_type, short s_number, short e_number, short length, ref IODBPMC buf);
        //int pmc_rdpmcrng(unsigned short FlibHndl, short adr_type, short data_type, short s_number, short e_number, unsigned short length, IODBPMC *buf);

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_actf(ushort flibHndl, ref ODBACT actualFeed);
        //int cnc_actf (unsigned short FlibHndl, ODBACT *actual_feed)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_exeprgname(ushort FlibHndl, ref ODBEXEPRG exeprg); //Get current program.
        //int cnc_exeprgname (unsigned short FlibHndl, ODBEXEPRG *exeprg)

        [DllImport("FWLIB32.dll", EntryPoint = "cnc_rdopnlsgnl", CharSet = CharSet.Ansi)]
        public static extern short cnc_rdopnlsgnl15(ushort flibHndl, ushort slct_data, ref IODBSGNL15 signal);
        //int cnc_rdopnlsgnl(unsigned short FlibHndl, unsigned short slct_data, IODBSGNL1 *opnlsgnl)

        [DllImport("FWLIB32.dll", EntryPoint = "cnc_rdopnlsgnl", CharSet = CharSet.Ansi)]
        public static extern short cnc_rdopnlsgnl16(ushort flibHndl, ushort slct_data, ref IODBSGNL16 signal);
        //int cnc_rdopnlsgnl(unsigned short FlibHndl, unsigned short slct_data, IODBSGNL1 *opnlsgnl)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_rdopnlgnrl(ushort FlibHndl, short slct_data,ref IODBGNRL opnlgnrl);
        //int cnc_rdopnlgnrl(unsigned short FlibHndl, short slct_data, IODBGNRL *opnlgnrl)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_acts(ushort flibHndl, ref ODBACT actualSpindle);
        //int cnc_acts (unsigned short FlibHndl, ODBACT *actual_spin)

        [DllImport("FWLIB32.dll", CallingConvention = CallingConvention.Winapi, CharSet = CharSet.Ansi)]
        public static extern short cnc_allclibhndl3([In] [MarshalAs(UnmanagedType.LPStr)] string ipAddr, ushort port, int timeout, ref ushort flibHndl);
        //int cnc_allclibhndl3(char *IPaddr, unsigned short port, long timeout, unsigned short *FlibHndl)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_allclibhndl(ref ushort flibHndl);
        //int cnc_allclibhndl (unsigned short *FlibHndl)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_setdefnode(int flibHndl);

        /// <summary>
        /// The handle that every call here takes is produced by cnc_allclibhndl3 or cnc_allclibhndl
        /// through its ref parameter; none of the helpers below allocate or release one, so the
        /// caller owns it and frees it here.
        /// </summary>
        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_freelibhndl(ushort flibHndl);
        //int cnc_freelibhndl (unsigned short FlibHndl)
        
        [DllImport("FWLIB32.dll", EntryPoint = "cnc_statinfo2", CharSet = CharSet.Ansi)]
        public static extern short cnc_statinfo_series31i(ushort flibHndl, ref ODBSTSeries31i statinfo);
        //int cnc_statinfo2(unsigned short FlibHndl, ODBST2 *statinfo)
        
        [DllImport("FWLIB32.dll", EntryPoint = "cnc_statinfo", CharSet = CharSet.Ansi)]
        public static extern short cnc_statinfo_series16(ushort flibHndl, ref ODBSTSeries16 statinfo);
        //int cnc_statinfo(unsigned short FlibHndl, ODBST *statinfo)
    
        [DllImport("FWLIB32.dll", EntryPoint = "cnc_statinfo", CharSet = CharSet.Ansi)]
        public static extern short cnc_statinfo_series15(ushort flibHndl, ref ODBSTSeries15 statinfo);
        //int cnc_statinfo(unsigned short FlibHndl, ODBST *statinfo)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_getdtailerr(ushort flibHndl, ref ODBERR errors);
        //int cnc_getdtailerr(unsigned short FlibHndl, ODBERR *errors)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short pmc_getdtailerr(ushort flibHndl, ref ODBERR errors);
        //int pmc_getdtailerr(unsigned short FlibHndl, ODBERR *errors)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short pmc_rdalmmsg(ushort flibHndl, short s_number, ref short read_num, ref short exist, ref ODBPMCALM pmcalm);
        //int pmc_rdalmmsg(unsigned short FlibHndl, short s_number, short *read_num, short *exist, ODBPMCALM *pmcalm)
        
        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_rdmacro(ushort flibHndl, short number, short length, ref ODBM macro);
        //int cnc_rdmacro(unsigned short FlibHndl, short number, short length, ODBM *macro)
                
        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_wrmacro(ushort flibHndl, short number, short length, int mcr_val, short dec_val);
        //int cnc_wrmacro(unsigned short FlibHndl, short number, short length, long mcr_val, short dec_val)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_upload3(ushort flibHndl, ref int length, [MarshalAs(UnmanagedType.LPStr)] StringBuilder data);
        //int cnc_upload3(unsigned short FlibHndl, long *length, char *data)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_upstart3(ushort FlibHndl, short type, int s_number, int e_number);
        //int cnc_upstart3(unsigned short FlibHndl, short type, long s_number, long e_number)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_upend3(ushort FlibHndl);
        //int cnc_upend3(unsigned short FlibHndl)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_upload4(ushort flibHndl, ref int length, [MarshalAs(UnmanagedType.LPStr)] StringBuilder data);
        //int cnc_upload4(unsigned short FlibHndl, long *length, char *data)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_upstart4(ushort FlibHndl, short type, [MarshalAs(UnmanagedType.LPStr)] StringBuilder file_name);
        //int cnc_upstart4(unsigned short FlibHndl, short type, char file_name[36])

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_upend4(ushort FlibHndl);
        //int cnc_upend4(unsigned short FlibHndl)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_exeprgname2(ushort flibHndl, [MarshalAs(UnmanagedType.LPStr)] StringBuilder path_name);
        //int cnc_exeprgname2(unsigned short FlibHndl, char *path_name)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_rdmacror2(ushort flibHndl, uint sNo, ref uint num, ref double data);
        // int cnc_rdmacror2(unsigned short FlibHndl, long s_no, long *num, float *data);

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_statinfo2(ushort flibHndl, ref ODBST2 statinfo);
        //int cnc_statinfo2(unsigned short FlibHndl, ODBST2 *statinfo)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_alarm(ushort flibHndl, ref ODBALM alarm);
        //int cnc_alarm(unsigned short FlibHndl, ODBALM *alarm)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_alarm2(ushort flibHndl, ref int alarm);
        //int cnc_alarm2(unsigned short flibHndl, long *alarm)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_sysinfo(ushort flibHndl, ref ODBSYS sysinfo);
        //int cnc_sysinfo(unsigned short flibHndl, ODBSYS *sysinfo)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_rdalmmsg(ushort flibHndl, short type, ref short num, ref ODBALMMSG almmsg);
        //int cnc_rdalmmsg(unsigned short FlibHndl, short type, short *num, ODBALMMSG *almmsg)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_rdalmmsg2(ushort flibHndl, short type, ref short num, ref ODBALMMSG2 almmsg);
        //int cnc_rdalmmsg2(short FlibHndl, short type, short *num, ODBALMMSG2 *almmsg)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short pmc_get_pmc_unit_types(ushort flibHndl, [MarshalAs(UnmanagedType.LPArray, SizeConst = 4)] int[] unitTypes, ref uint count);
        //int pmc_get_pmc_unit_types(unsigned short flibHndl, unsigned long *pmc_unit_types, unsigned long *count)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short pmc_select_pmc_unit(ushort flibHndl, uint path);

        /// <summary>
        /// GetPMCCount calls this; the neighbouring pmc_get_pmc_unit_types marshals its array with
        /// SizeConst = 4, and GetPMCTypes allocates exactly four ints to match.
        /// </summary>
        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short pmc_get_number_of_pmc(ushort flibHndl, ref uint number);
        //int pmc_get_number_of_pmc(unsigned short flibHndl, unsigned long *number)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_setpath(ushort flibHndl, short path_no);
        //int cnc_setpath(unsigned short FlibHndl, short path_no)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_getpath(ushort flibHndl, ref short path_no, ref short maxpath_no);
        //int cnc_getpath(unsigned short FlibHndl, short *path_no, short *maxpath_no)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_loadtorq(ushort flibHndl, short motor, short axis, short length, ref ODBLOAD torq);
        //int cnc_loadtorq(unsigned short flibHndl, short motor, short axis, short length, ODBLOAD *torq)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_rdopnlgsname(ushort flibHndl, short slct_data, ref IODBRDNA brdna);
        //int cnc_rdopnlgsname(unsigned short FlibHndl, short slct_data, IODBRDNA *rdopnlgsname)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_rdopmsg(ushort flibHndl, short type, short length, ref MSG opmsg);
        //int cnc_rdopmsg(unsigned short FlibHndl, short type, short length, MSG *opmsg)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_absolute(ushort FlibHndl, short axis, short length, ref ODBAXIS absolute);
        //int cnc_absolute (unsigned short FlibHndl, short axis, short length, ODBAXIS *absolute)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_rdparam(ushort FlibHndl, short number, short axis, short length, ref IODBPSD param);
        //int cnc_rdparam(unsigned short FlibHndl,short number,short axis,short length,IODBPSD *param)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_rdzofs(ushort FlibHndl, short number, short axis, short length, ref IODBZOFS zofs);
        //int cnc_rdzofs(unsigned short FlibHndl, short number, short axis, short length, IODBZOFS *zofs)

        [DllImport("FWLIB32.dll", CharSet = CharSet.Ansi)]
        public static extern short cnc_rdexecmcode(ushort FlibHndl, short s_no, ref short num, ref ODBEXEM buf);
        //int cnc_rdexecmcode(unsigned short FlibHndl, short s_no, short *num, ODBEXEM *buf)
        
        #endregion

        #region AdvancedUsage

        private static Dictionary<int, string> MacroVariableRanges = new Dictionary<int, string>
        {
            {
                0, 
                @"•15 M/T:       100..149, 500..549
•15 TT:        100..149, 500..524
•16/18/21:     100..149, 500..531
•16i/18i/21i:  100..149, 500..531
•0i-A/B/C:     100..149, 500..531
•16i/18i-W:    100..149, 500..531
•Power Mate i: 100..149, 500..531
•30i/31i/32i:  100..149, 500..549
•0i-D:         100..149, 500..549
•PMi-A:        100..149, 500..549
"
            },
            {
                1, 
                @"•15 M/T:       100..199, 500..599
•15 TT:        100..149, 500..549
•16/18/21:     100..199, 500..999
•16i/18i/21i:  100..199, 500..999
•0i-A/B/C:     100..199, 500..999
•16i/18i-W:    100..314, 500..699
•Power Mate i: 100..199, 500..999
•30i/31i/32i:  100..199, 500..999
•0i-D:         100..199, 500..999
•PMi-A:        100..199, 500..999
"
            },
            { 
                2,
                @"•15 M/T:       100..199, 500..699
•15 TT:        100..149, 500..599
•16/18/21:     100..199, 500..599
•16i/18i/21i:  100..199, 500..599
•0i-A/B/C:     100..199, 500..599
•16i/18i-W:    100..149, 500..699
•Power Mate i: 100..199, 500..699 
•30i/31i/32i:  100..149, 200..499, 500..549
•0i-D:         100..149, 200..499, 500..549
•PMi-A:        100..149, 200..499, 500..549
"
            },
            { 
                3, 
                @"•15 M/T:       100..199, 500..999 
•15 TT:        100..149, 500..749
•15i:          100..199, 500..999
•16i/18i-W:    100..314, 500..531
•30i/31i/32i:  100..499, 500..999
•0i-D:         100..499, 500..999
•PMi-A:        100..499, 500..999
"
            },
            { 
                4, 
                @"•15i:          100..199, 500..999
•16i/18i-W:    100..149, 500..999
•30i/31i/32i:  100..199, 500..999, 98000..98499
•0i-D:         100..199, 500..999, 98000..98499
•PMi-A:        100..199, 500..999, 98000..98499
"
            },
            {
                5, 
                @"•16i/18i-W:    100..314, 500..999
•30i/31i/32i:  100..499, 500..999, 98000..98499
•0i-D:         100..499, 500..999, 98000..98499
•PMi-A:        100..499, 500..999, 98000..98499
"
            }
        };

        /// <summary>
        /// Reads the actual feed through cnc_actf and divides the raw value by 100 with integer
        /// division, so a raw 12345 yields 123. A caught exception reports UnknownError with a rate
        /// of 0; otherwise the native status is cast to HandleResult. feedRate is computed whatever
        /// that status is, so it only carries meaning when Ok comes back.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static HandleResult GetActualFeedrate(ushort flibHndl, out int feedRate)
        {
            ODBACT actualFeed = default(ODBACT);
            short result = 0;
            try
            {
                result = cnc_actf(flibHndl, ref actualFeed);
            }
            catch
            {
                feedRate = 0;
                return HandleResult.UnknownError;
            }
            feedRate = actualFeed.data / 100;
            return (HandleResult) result;
        }

        /// <summary>
        /// Reads operator messages with type 0 and a length equal to the marshalled size of MSG.
        /// Only msg.data is surfaced, and only on Ok; any other status or a caught exception leaves
        /// the out string empty, so an empty message is ambiguous without the return code.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static HandleResult GetOperatorMessage(ushort flibHndl, out String firstOperatorMessage)
        {
            HandleResult result;
            var msg = default(MSG);
            firstOperatorMessage = String.Empty;
            try
            {
                // Marshal.SizeOf gives the unmanaged size of the MSG layout, which is cast to
                // Int16 for the native length argument.
                result = (HandleResult)cnc_rdopmsg(flibHndl, 0, (Int16)Marshal.SizeOf(msg), ref msg);
            }
            catch
            {
                return HandleResult.UnknownError;
            }

            if (result == HandleResult.Ok)
            {
                firstOperatorMessage = msg.data;
            }

            return result;
        }

        /// <summary>
        /// Reads the general panel signals with selector 255 and unpacks the low eight bits of
        /// sgnal into eight booleans, bit 0 first. For example sgnal 0x05 gives true, false, true,
        /// then five false. On a failing status or a caught exception the list is returned empty
        /// rather than filled with false, so callers check the result or Count before indexing.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static HandleResult GetPanelLightStates(ushort flibHndl, out List<bool> panelLightStates)
        {
            var allSignal = default(IODBGNRL);
            panelLightStates = new List<bool>(8);

            HandleResult result;
            try
            {
                result = (HandleResult) cnc_rdopnlgnrl(flibHndl, 255, ref allSignal);
            }
            catch
            {
                return HandleResult.UnknownError;
            }

            if (result == HandleResult.Ok)
            {
                // Each mask isolates one bit, so list index i holds bit i; bits above 0x80 are
                // ignored.
                panelLightStates.Add((allSignal.sgnal & 0x01) != 0);
                panelLightStates.Add((allSignal.sgnal & 0x02) != 0);
                panelLightStates.Add((allSignal.sgnal & 0x04) != 0);
                panelLightStates.Add((allSignal.sgnal & 0x08) != 0);
                panelLightStates.Add((allSignal.sgnal & 0x10) != 0);
                panelLightStates.Add((allSignal.sgnal & 0x20) != 0);
                panelLightStates.Add((allSignal.sgnal & 0x40) != 0);
                panelLightStates.Add((allSignal.sgnal & 0x80) != 0);
            }

            return result;
        }

        /// <summary>
        /// Reads the panel signal names with the same selector 255 that GetPanelLightStates uses
        /// and adds them in field order, sgnl1_name through sgnl8_name. Both methods therefore give
        /// eight positions in the same index order on success. Any non-Ok status or caught
        /// exception returns with the list empty.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static HandleResult GetPanelLightNames(ushort flibHndl, out List<string> panelNames)
        {
            var allSignalNames = default(IODBRDNA);
            panelNames = new List<string>(8);

            short result;
            try
            {
                result = cnc_rdopnlgsname(flibHndl, 255, ref allSignalNames);
            }
            catch
            {
                return HandleResult.UnknownError;
            }
            
            // The early return leaves panelNames as an empty list, not null.
            if ((HandleResult)result != HandleResult.Ok)
            {
                return (HandleResult) result;
            }
            panelNames.Add(allSignalNames.sgnl1_name);
            panelNames.Add(allSignalNames.sgnl2_name);
            panelNames.Add(allSignalNames.sgnl3_name);
            panelNames.Add(allSignalNames.sgnl4_name);
            panelNames.Add(allSignalNames.sgnl5_name);
            panelNames.Add(allSignalNames.sgnl6_name);
            panelNames.Add(allSignalNames.sgnl7_name);
            panelNames.Add(allSignalNames.sgnl8_name);

            return (HandleResult)result;
        }

        /// <summary>
        /// Reads load for motor 1, axis 1 with length 6 through cnc_loadtorq and reports data[0]
        /// relative to 32767, scaled to a percentage and snapped to a multiple of 5. The output
        /// starts at 0 and stays 0 on any non-Ok status or caught exception, so a real zero load
        /// and a failure differ only in the returned result.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static HandleResult GetSpindleLoadPercentage(ushort flibHndl, out int spindleLoadPercentage)
        {
            spindleLoadPercentage = 0;

            var torque = default(ODBLOAD);
            const short motor = 1;
            const short axis = 1;
            const short length = 6;

            HandleResult result;
            try
            {
                result = (HandleResult) cnc_loadtorq(flibHndl, motor, axis, length, ref torque);
                if (result == HandleResult.Ok)
                {
                    // Dividing by 5.0, rounding, then multiplying by 5.0 snaps to the nearest
                    // multiple of 5: a percentage of 42 gives 8.4, rounds to 8 and yields 40,
                    // while 43 gives 8.6 and yields 45.
                    spindleLoadPercentage = Convert.ToInt32(Math.Round(torque.data[0] / 32767 * 100 / 5.0, MidpointRounding.AwayFromZero) * 5.0);
                }
            }
            catch
            {
                return HandleResult.UnknownError;
            }
            return result;
        }

        /// <summary>
        /// Returns the highest path number reported by cnc_getpath; the current path it also
        /// returns is discarded. -1 stands for both a caught exception and any nonzero status, so
        /// callers cannot tell them apart, and any value of 0 or more came from a successful call.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static int GetMaxPath(ushort flibHndl)
        {
            short result = 0;
            short currentPathNumber = 0;
            short maxPathNumber = 0;
            try
            {
                result = cnc_getpath(flibHndl, ref currentPathNumber, ref maxPathNumber);
            }
            catch(Exception)
            {
                return -1;
            }

            if (result != 0)
            {
                return -1;
            }

            return maxPathNumber;
        }

        /// <summary>
        /// Returns the count from pmc_get_number_of_pmc, with 0 for both a caught exception and a
        /// nonzero status, so a result of 0 does not separate failure from a controller that
        /// reports none.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static uint GetPMCCount(ushort flibHndl)
        {
            short result = 0;
            uint count = 0;
            try
            {
                result = pmc_get_number_of_pmc(flibHndl, ref count);
            }
            catch (Exception)
            {
                return 0;
            }

            if (result != 0)
            {
                return 0;
            }
            return count;
        }

        /// <summary>
        /// Asks for PMC unit types in a four-int array that matches the marshalling SizeConst. null
        /// signals an exception or a nonzero status. On success the loop casts all four slots to
        /// PMCUnitType, so slots the library leaves untouched keep their initial 0 and are cast
        /// like the rest.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static List<PMCUnitType> GetPMCTypes(ushort flibHndl)
        {
            var pmcTypes = new[] { 0,0,0,0 };
            short result;
            // count goes in as the array capacity; the value the library writes back is not read
            // afterwards.
            uint count = 4;
            try
            {
                result = pmc_get_pmc_unit_types(flibHndl, pmcTypes, ref count);
            }
            catch (Exception)
            {
                return null;
            }

            if (result != 0)
            {
                return null;
            }

            var types = new List<PMCUnitType>();
            foreach (int pmcType in pmcTypes)
            {
                types.Add((PMCUnitType)pmcType);
            }
            return types;
        }

        /// <summary>
        /// Passes path narrowed to short to cnc_setpath and returns the native status unchanged, so
        /// 0 means success. A caught exception comes back as 1, which callers see as an ordinary
        /// nonzero status.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static Int16 SetPath(ushort flibHndl, uint path)
        {
            short result;
            try
            {
                result = cnc_setpath(flibHndl, (short)path);
            }
            catch (Exception)
            {
                return 1;
            }
            return result;
        }

        /// <summary>
        /// Calls cnc_sysinfo and maps the first two characters of cnc_type to a MachineSeries. The
        /// filled ODBSYS goes back through sysInfo even when the series is Unknown, with control
        /// characters in the first two places of cnc_type and max_axis replaced by spaces so the
        /// text prints cleanly. On a nonzero status those two cnc_type characters are set to NUL
        /// and Unknown is returned before any of that cleanup.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static MachineSeries GetMachineSeries(ushort flibHndl, out ODBSYS sysInfo)
        {
            sysInfo = default(ODBSYS);
            short svalue;
            try
            {
                svalue = cnc_sysinfo(flibHndl, ref sysInfo);
            }
            catch (Exception)
            {
                return MachineSeries.Unknown;
            }
            if (svalue != 0)
            {
                sysInfo.cnc_type[0] = '\0';
                sysInfo.cnc_type[1] = '\0';
                return MachineSeries.Unknown;
            }
            string cncType;
            try
            {
                // The key is built before the cleanup below, so the switch sees the raw
                // characters: " 0" matches only when the controller itself sent a space, and a
                // control character in either place falls to Unknown. Indexing failures inside
                // this block are caught and also give Unknown.
                cncType = sysInfo.cnc_type[0].ToString() + sysInfo.cnc_type[1];
            }
            catch (Exception)
            {
                return MachineSeries.Unknown;
            }
            if (Char.IsControl(sysInfo.cnc_type[0]))
            {
                sysInfo.cnc_type[0] = ' ';
            }
            if (Char.IsControl(sysInfo.cnc_type[1]))
            {
                sysInfo.cnc_type[1] = ' ';
            }
            if (Char.IsControl(sysInfo.max_axis[0]))
            {
                sysInfo.max_axis[0] = ' ';
            }
            if (Char.IsControl(sysInfo.max_axis[1]))
            {
                sysInfo.max_axis[1] = ' ';
            }

            // Several codes share a result: "16", "18", "21", "PD" and "PH" all map to one value,
            // and "30" and " 0" both map to Series_300i_0i_D. Matching is exact, case and spacing
            // included.
            switch (cncType)
            { 
                case "15":
                    return MachineSeries.Series_150i;
                case "16":
                    return MachineSeries.Series_160i_180i_210i_0i_A_B_C_Power_Mate_i_only_Ethernet;
                case "18":
                    return MachineSeries.Series_160i_180i_210i_0i_A_B_C_Power_Mate_i_only_Ethernet;
                case "21":
                    return MachineSeries.Series_160i_180i_210i_0i_A_B_C_Power_Mate_i_only_Ethernet;
                case "30":
                    return MachineSeries.Series_300i_0i_D;
                case "31":
                    return MachineSeries.Series_31i;
                case "32":
                    return MachineSeries.Series_32i;
                case " 0":
                    return MachineSeries.Series_300i_0i_D;
                case "PD":
                    return MachineSeries.Series_160i_180i_210i_0i_A_B_C_Power_Mate_i_only_Ethernet;
                case "PH":
                    return MachineSeries.Series_160i_180i_210i_0i_A_B_C_Power_Mate_i_only_Ethernet;
                default:
                    return MachineSeries.Unknown;
            }
        }

        /// <summary>
        /// Reads one PMC byte and inverts it; any inverted value other than 0xFF is returned
        /// directly, so a raw 0x9B inverts to 0x64, which is 100. When the inverted byte is 0xFF,
        /// meaning the raw byte read as 0, a second address is read and its low two bits pick one
        /// of four fixed values. A caught exception in either read returns 0.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static short GetRapidOverrideValue(ushort flibHndl)
        {
            short result;
            var value = new IODBPMC();
            try
            {
                result = pmc_rdpmcrng(flibHndl, 0, 0, 0x60, 0x61, 10, ref value);
            }
            catch (Exception)
            {
                return 0;
            }

            // The ~ operator works on cdata promoted to int, and the byte cast keeps the low eight
            // bits, so raw 0 becomes 0xFF and raw 0xFF becomes 0.
            var rovPmc = (byte)~value.cdata;

            if (rovPmc == 0xff)
            {
                try
                {
                    result = pmc_rdpmcrng(flibHndl, 0, 0, 0xE, 0xF, 10, ref value);
                }
                catch (Exception)
                {
                    return 0;
                }

                // Masking with 0x03 leaves only 0 to 3, so one of the four cases always matches:
                // raw 0x01 gives 50, and raw 0x07 gives 1 because 0x07 & 0x03 is 3.
                rovPmc = (byte)(value.cdata & 0x03);
                switch(rovPmc)
                {
                    case 0:
                        return 100;
                    case 1:
                        return 50;
                    case 2:
                        return 25;
                    case 3:
                        return 1;
                    default:
                        return 0;
                }
            }
            else
            {
                return rovPmc;
            }
        }

        /// <summary>
        /// Reads G byte 0x0c through GetPMCByte, inverts it, and snaps the result to the nearest
        /// multiple of 5. For example, a raw 0x9B inverts to 100 and stays 100; an inverted 97
        /// gives 19.4, rounds to 19 and yields 95, while 98 gives 19.6 and yields 100.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static short GetFeedRateOverrideValue(ushort flibHndl)
        {
            short feedOverrideAddress = 0x0c;
            byte g012;
            try
            {
                g012 = GetPMCByte(flibHndl, PMCAddressType.G, feedOverrideAddress);
            }
            catch (Exception)
            {
                return 0;
            }

            // As in GetRapidOverrideValue, the cast back to byte keeps only the low eight bits of
            // the inverted value.
            byte foRaw = (byte)~g012;
            return Convert.ToInt16(Math.Round(foRaw / 5.0, MidpointRounding.AwayFromZero) * 5.0);
        }

        /// <summary>
        /// Follows the same pattern at G byte 0x1e but without inversion: the raw byte is snapped
        /// to the nearest multiple of 5, so 102 gives 100 and 103 gives 105.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static short GetSpindleOverrideValue(ushort flibHndl)
        {
            short spindleOverrideAddress = 0x1e;
            byte g030;
            try
            {
                g030 = GetPMCByte(flibHndl, PMCAddressType.G, spindleOverrideAddress);
            }
            catch (Exception)
            {
                return 0;
            }
       
            return Convert.ToInt16(Math.Round(g030 / 5.0, MidpointRounding.AwayFromZero) * 5.0);
        }

        /// <summary>
        /// Reads one byte at PMCAddress from the area given by addressType, passing PMCAddress + 1
        /// as the end address and length 10 as the other PMC reads here do, and returns cdata.
        /// addressType is cast to short, so its numeric values are what the library receives. The
        /// native status is not inspected; a caught exception returns 0.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static byte GetPMCByte(ushort flibHndl, PMCAddressType addressType, short PMCAddress)
        {
            
            IODBPMC pmcData = default(IODBPMC);

            try
            {
                pmc_rdpmcrng(flibHndl, (short) addressType, 0, PMCAddress, (short) (PMCAddress + 1), 10, ref pmcData);
            }
            catch
            {
                return 0;
            }

            return pmcData.cdata;
        }

        /// <summary>
        /// Reads one bit from a PMC area named by a letter. It returns null when the handle is 0,
        /// when bitIndex is 8 or more, when the native call throws, or when the status is nonzero.
        /// Letters map to fixed area codes, with "G" and any unrecognised letter both giving 0, and
        /// when isSeries15 is true the bit is inverted through the != comparison.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static bool? GetPMCBit(ushort flibHndl, string addressType, ushort address, byte bitIndex, bool isSeries15)
        {
            if (flibHndl == 0)
            {
                return null;
            }

            if (bitIndex >= 8)
            {
                return null;
            }

            short result = 0;
            short type;
            // Letters are matched exactly, so a lower-case "x" falls to the default and reads area
            // 0 like "G".
            switch (addressType)
            {
                case "A":
                    type = 4;
                    break;
                case "C":
                    type = 8;
                    break;
                case "D":
                    type = 9;
                    break;
                case "F":
                    type = 1;
                    break;
                case "R":
                    type = 5;
                    break;
                case "T":
                    type = 6;
                    break;
                case "K":
                    type = 7;
                    break;
                case "X":
                    type = 3;
                    break;
                case "Y":
                    type = 2;
                    break;
                case "M":
                    type = 10;
                    break;
                case "N":
                    type = 11;
                    break;
                case "E":
                    type = 12;
                    break;
                case "Z":
                    type = 13;
                    break;
                case "G":
                    type = 0;
                    break;
                default:
                    type = 0;
                    break;
            }

            var pmcData = default(IODBPMC);
            try
            {
                // Start and end are address and address + 1 with length 10, the same shape
                // GetPMCByte uses; only the first byte, cdata, is examined.
                result = pmc_rdpmcrng(flibHndl, type, 0, (short)(address), (short)(address + 1), 10, ref pmcData);
            }
            catch
            {
                return null;
            }

            if (result != 0)
            {
                return null;
            }

            var rawValue = pmcData.cdata;

            // Example: rawValue 0x24 with bitIndex 2 masks to 0x04 and gives true, or false when
            // isSeries15 is set. The default arm is not reached, because indices of 8 or more were
            // already rejected.
            switch(bitIndex)
            {
                case 0:
                    // The mask leaves either 0 or the bit's own weight, which is compared against 0.
                    // The Series 15 flag inverts the result.
                    return ((rawValue & 0x01) != 0) != isSeries15;
                case 1:
                    return ((rawValue & 0x02) != 0) != isSeries15;
                case 2:
                    return ((rawValue & 0x04) != 0) != isSeries15;
                case 3:
                    return ((rawValue & 0x08) != 0) != isSeries15;
                case 4:
                    return ((rawValue & 0x10) != 0) != isSeries15;
                case 5:
                    return ((rawValue & 0x20) != 0) != isSeries15;
                case 6:
                    return ((rawValue & 0x40) != 0) != isSeries15;
                case 7:
                    return ((rawValue & 0x80) != 0) != isSeries15;
                default:
                    return null;
            }
        }

        /// <summary>
        /// Reads macro variable info through cnc_rdmacroinfo and builds a text report: use_no1 is
        /// printed as the number of available variables, and use_no2 selects one of the six texts
        /// in MacroVariableRanges, keys 0 to 5, each listing ranges per controller family. A
        /// use_no2 outside that table adds an unknown-option line instead, and Ok is still
        /// returned. Non-Ok statuses return early with an empty string, and both catch blocks give
        /// UnknownError.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        public static HandleResult GetMacroVariableRangeOptions(ushort flibHndl, out string variableRange)
        {
            variableRange = string.Empty;

            var mInfo = new ODBVINFO();
            HandleResult result;
            try
            {
                result = (HandleResult)cnc_rdmacroinfo(flibHndl, ref mInfo);
            }
            catch (AccessViolationException)
            {
                return HandleResult.UnknownError;
            }
            catch (Exception)
            {
                return HandleResult.UnknownError;
            }

            if (result != HandleResult.Ok)
            {
                return result;
            }

            // Every table text ends with a line break, as this header and the unknown-option line
            // do, so the report ends with a line break in both branches.
            variableRange = String.Format("Macro Variable Information:\r\nAvailable Macro Variables: {0}\r\n", mInfo.use_no1);
            if (!MacroVariableRanges.ContainsKey(mInfo.use_no2))
            {
                variableRange += String.Format("Unknown macro variable range option: {0}\r\n", mInfo.use_no2);
                return result;
            }

            variableRange += MacroVariableRanges[mInfo.use_no2];

            return result;
        }
        #endregion
    }
}
