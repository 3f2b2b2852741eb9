/*
 * Reports spindle state for the subsystem this instance is bound to. Actual speed, commanded speed
 * and load come straight from controller data ids through the inherited ReadData helper. The
 * override percentage is instead decoded from six switch inputs, read one bit at a time through an
 * owned CIO instance. GetSpindlerateOverride picks the spindle 1 or spindle 2 decoder and wraps it
 * in the instance lock, logging and exception handling. SetDataUnit stores a unit code in the
 * inherited m_intDataUnit under the same lock. The decoders are private and only
 * GetSpindlerateOverride calls them, so they always run under that lock.
 */
using System;
using Lorvelio.CLDATAPI.Enumerations;


namespace Lorvelio.CLDATAPI.DataAPI
{
    /// <summary>
    /// CSpindle
    ///
    /// CSpindle is a class which is a representation of the Spindle Subsytem in DNCAPI
    /// </summary>
    /// <remarks>
    /// This class and its methods will always apply to the spindle currently in use,
    /// unless indicated.
    /// </remarks>
    public class CSpindle : CBase
    {
        /// <summary>
        /// Created once in the constructor and used only by the override decoders. Each GetBitIO
        /// call on it checks that the bit is 0 to 15 and, for an input, reads data id 901 at the
        /// given address unchanged.
        /// </summary>
        private CIO m_objIO;      // Local instance of the IO object

        #region " Initialization and " Termination "
        public CSpindle()
            : base("028", "CSpindle")
        {
            // Stays false if the CIO constructor throws; the finally block then disposes this
            // half-built instance while the exception keeps propagating, so the caller never
            // receives the object.
            bool blnSucceed = false;

            try
            {
                m_objIO = new CIO();
                blnSucceed = true;
            }
            finally
            {
                if (!blnSucceed)
                {
                    this.Dispose(true);
                }
            }

        }
        #endregion

        #region " Set Method for sending data to NC embodiment "

        /// <summary>
        /// Set the data unit for the current instance
        /// </summary>
        /// <param name="enDataUnit">The Data Unit to use for communicating with DNCAPI</param>
        /// <returns>None</returns>
        /// <remarks>
        /// This overloded method is used to set the data unit of all methods under CSpindle class
        /// 
        /// Exceptions:        
        ///     INCD              - If program is unable to get valid data unit value
        ///     other exceptions  - General Exception
        /// </remarks>
        public void SetDataUnit(DataUnitEnum enDataUnit)
        {
            // Enter sits before the try, so the finally block's Exit runs only once the lock has
            // actually been taken; every later step of the method happens under it.
            System.Threading.Monitor.Enter(this.MonitorObject);
            String strDetails = "";         // String containing trace log on entry and exit
            String strParameters = "";      // String containing trace log on parameters set for the method
            string strSource = "SetDataUnit";
            bool blnExceptionError = false;

            try
            {
                strDetails += "(";
                // Enum.GetName returns null for a value with no named constant, and String.Format
                // writes null as nothing, so an undefined unit logs as "enDataUnit " instead of
                // failing here.
                strDetails += String.Format("enDataUnit {0}", Enum.GetName(typeof(DataUnitEnum), (int)enDataUnit));
                strDetails += ") - ";
                strDetails += String.Format("Subsystem {0} - ", Enum.GetName(typeof(SubSystemEnum), this.m_intCurrentSubSystem));

                strParameters += String.Format("set data unit value = {0}",
                    Enum.GetName(typeof(DataUnitEnum), (int)enDataUnit));

                // Validate the datat unit
                switch (enDataUnit)
                {
                    // Millimetres are stored as 0 and inches as 1 in m_intDataUnit; this stored
                    // code is the only state the method changes.
                    case DataUnitEnum.Unit_mm:
                        this.m_intDataUnit = 0;
                        break;

                    case DataUnitEnum.Unit_Inch:
                        this.m_intDataUnit = 1;
                        break;

                    // Any other value goes to ThrowNE with the formatted parameter text, and
                    // m_intDataUnit keeps its previous code.
                    default:
                        String err = String.Format("{0}", "Invalid data unit");
                        ThrowNE(strParameters, err);
                        break;
                }
            }
            catch (Exception e)
            {
                blnExceptionError = true;
                AllExceptionHandler(strSource, strDetails, e); // Logs and Rethrows the exception
            }
            finally
            {
                // Log the details
                LogMessage(strSource, strDetails, strParameters, Enumerations.LoggingLevelEnum.logSet, blnExceptionError);

                // Released in finally after logging, so the lock is freed whether the body
                // succeeded or the exception handler threw.
                System.Threading.Monitor.Exit(this.MonitorObject);
            }
        }//SetDataUnit()

        #endregion

        #region " Methods for reading input signals for Spindle Subsystem "

        /// <summary>
        /// GetS1Override
        ///
        /// Will get the current spindle override of the NC in percent.
        /// </summary>
        /// <returns>None</returns>
        /// <remarks>
        /// The following values are valid: 50, 70, 80, 90, 100, 110, 120, 130, 140, 200
        ///
        /// Exceptions:        
        ///     other exceptions  - General Exception
        /// </remarks>
        private int GetS1Override()
        {
            // Stays 0 unless one of the recognised switch patterns below matches, so 0 means the
            // inputs formed no known combination.
            int GetS1OverrideRet = 0;

            // *****  On Entry parameters  *****
            // No entry parameters


            // *****  Declare Variable  *****
            OnOffStateEnum blnOvr50Sw; //User Input
            OnOffStateEnum blnOvr100Sw; //User Input
            OnOffStateEnum blnOvr150Sw; //User Input
            OnOffStateEnum blnOvr20Sw; //User Input
            OnOffStateEnum blnOvr200Sw; //User Input
            OnOffStateEnum blnOvr80Sw; //User Input

            // Spindle 1's six switch states come from input address 3, bits 6 to 11, with one
            // separate controller read per bit.
            blnOvr50Sw = m_objIO.GetBitIO(IOTypeEnum.Input, 3, BitsEnum.Bit_6);
            blnOvr20Sw = m_objIO.GetBitIO(IOTypeEnum.Input, 3, BitsEnum.Bit_7);
            blnOvr80Sw = m_objIO.GetBitIO(IOTypeEnum.Input, 3, BitsEnum.Bit_8);
            blnOvr150Sw = m_objIO.GetBitIO(IOTypeEnum.Input, 3, BitsEnum.Bit_9);
            blnOvr100Sw = m_objIO.GetBitIO(IOTypeEnum.Input, 3, BitsEnum.Bit_10);
            blnOvr200Sw = m_objIO.GetBitIO(IOTypeEnum.Input, 3, BitsEnum.Bit_11);

            // The nesting tests the switches in the order 50, 20, 80, 150, 100, 200. Writing each
            // as 1 for STATE_ON and 0 for STATE_OFF in that order, the patterns that set a value
            // are 000000 gives 50, 001010 gives 130, 001100 gives 110, 001110 gives 140, 010010
            // gives 160, 0101x1 gives 180, 011x10 gives 70, 011x00 gives 90, 011x01 gives 120,
            // 100101 gives 150 and 110111 gives 180. Here x means either state, and every other
            // pattern leaves 0.
            if (blnOvr50Sw == OnOffStateEnum.STATE_OFF)
            {
                if (blnOvr20Sw == OnOffStateEnum.STATE_OFF)
                {//2,1,0 = 000
                    if (blnOvr80Sw == OnOffStateEnum.STATE_OFF)
                    {
                        if (blnOvr150Sw == OnOffStateEnum.STATE_OFF && blnOvr100Sw == OnOffStateEnum.STATE_OFF && blnOvr200Sw == OnOffStateEnum.STATE_OFF)
                        {//5,4,3 = 000
                            GetS1OverrideRet = 50;
                        }//FRO = 50%
                    }//5,4,3 =XX0
                    else
                    {//3 = 1(on)
                        if (blnOvr150Sw == OnOffStateEnum.STATE_OFF)
                        {
                            if (blnOvr200Sw == OnOffStateEnum.STATE_OFF)
                            {//5,3 = 01
                                if (blnOvr100Sw == OnOffStateEnum.STATE_ON)
                                {//4=1
                                    GetS1OverrideRet = 130;
                                }//FRO = 130%
                            }//5,3 = 01
                        }//4=0
                        else
                        {//5 = 1
                            if (blnOvr100Sw == OnOffStateEnum.STATE_OFF)
                            {
                                if (blnOvr200Sw == OnOffStateEnum.STATE_OFF)
                                {//4,3 = 00
                                    GetS1OverrideRet = 110;
                                }//FRO = 110%
                            }//4,3 =0X
                            else
                            {//4 = 1
                                if (blnOvr200Sw == OnOffStateEnum.STATE_OFF)
                                {//3= 1
                                    GetS1OverrideRet = 140;
                                }//FRO = 140%
                            }//4=1
                        }//5=1
                    }//3=1
                }
                else
                {//2 = 1(on) (2 is on)
                    if (blnOvr80Sw == OnOffStateEnum.STATE_OFF)
                    {
                        if (blnOvr150Sw == OnOffStateEnum.STATE_OFF)
                        {
                            if (blnOvr200Sw == OnOffStateEnum.STATE_OFF)
                            {//5,4,3 = 000
                                if (blnOvr100Sw == OnOffStateEnum.STATE_ON)
                                {//1 = 1(on)
                                    GetS1OverrideRet = 160;
                                }//FRO = 160%
                            }
                        }//5,4,3 =XX0
                        else
                        {//3 = 1(on)
                            if (blnOvr200Sw == OnOffStateEnum.STATE_ON)
                            {//4=1
                                GetS1OverrideRet = 180;
                            }//FRO = 180%
                        }
                    }//4=0
                    else
                    {//5=1
                        // Example: with only the 20 and 80 switches on, the path is 50 off, 20 on,
                        // 80 on, 100 off, 200 off, giving 90. The 150 switch is never tested on
                        // this branch, so it cannot change the 70, 90 or 120 result.
                        if (blnOvr100Sw == OnOffStateEnum.STATE_ON)
                        {//4=0
                            if (blnOvr200Sw == OnOffStateEnum.STATE_OFF)
                            {
                                GetS1OverrideRet = 70;
                            }//FRO = 70%
                        }//FRO = 70%
                        else
                        {//100 = 0
                            if (blnOvr200Sw == OnOffStateEnum.STATE_OFF)
                            {
                                GetS1OverrideRet = 90;
                            }
                            else
                            {//4=1
                                GetS1OverrideRet = 120;
                            }//FRO = 120%
                        }
                    }
                }
            }
            else
            {
                // With the 50 switch on, only two patterns are recognised. 150 and 200 on with 20,
                // 80 and 100 off gives 150; 20, 150, 100 and 200 on with 80 off gives 180.
                if (blnOvr20Sw == OnOffStateEnum.STATE_OFF)
                {
                    if (blnOvr80Sw == OnOffStateEnum.STATE_OFF)
                    {
                        if (blnOvr150Sw == OnOffStateEnum.STATE_ON)
                        {
                            if (blnOvr100Sw == OnOffStateEnum.STATE_OFF)
                            {
                                if (blnOvr200Sw == OnOffStateEnum.STATE_ON)
                                {
                                    GetS1OverrideRet = 150;
                                }//FRO=150%
                            }//5,3 = 01
                        }//4=0
                    }//5,4,3 = XX1
                }
                else
                {
                    if (blnOvr80Sw == OnOffStateEnum.STATE_OFF)
                    {
                        if (blnOvr150Sw == OnOffStateEnum.STATE_ON)
                        {//5 = 1
                            if (blnOvr100Sw == OnOffStateEnum.STATE_ON)
                            {
                                if (blnOvr200Sw == OnOffStateEnum.STATE_ON)
                                {
                                    GetS1OverrideRet = 180;
                                }//FRO = 180%
                            }//5,3 = 01
                        }//4=0
                    }//5,4,3 = XX1
                }
            }

            // Nothing here catches exceptions, so any exception raised by a GetBitIO call passes
            // up to GetSpindlerateOverride.
            return GetS1OverrideRet;
        }//End of GetS1Override()

        /// <summary>
        /// GetS2Override
        ///
        /// Will get the current spindle override of the NC in percent.
        /// </summary>
        /// <returns>None</returns>
        /// <remarks>
        /// The following values are valid: 50, 70, 80, 90, 100, 110, 120, 130, 140, 200
        ///
        /// Exceptions:        
        ///     other exceptions  - General Exception
        /// </remarks>
        private int GetS2Override()
        {
            // Same default of 0 for an unrecognised pattern as the spindle 1 decoder.
            int GetS2OverrideRet = 0;

            // *****  On Entry parameters  *****
            // No entry parameters

            // *****  Declare Variable  *****
            OnOffStateEnum blnOvr50Sw; //User Input
            OnOffStateEnum blnOvr100Sw; //User Input
            OnOffStateEnum blnOvr150Sw; //User Input
            OnOffStateEnum blnOvr20Sw; //User Input
            OnOffStateEnum blnOvr200Sw; //User Input
            OnOffStateEnum blnOvr80Sw; //User Input

            // The second spindle's six switches sit on input address 19, bits 0 to 5. They follow
            // the same 50, 20, 80, 150, 100, 200 order as address 3, bits 6 to 11, for spindle 1.
            blnOvr50Sw = m_objIO.GetBitIO(IOTypeEnum.Input, 19, BitsEnum.Bit_0);
            blnOvr20Sw = m_objIO.GetBitIO(IOTypeEnum.Input, 19, BitsEnum.Bit_1);
            blnOvr80Sw = m_objIO.GetBitIO(IOTypeEnum.Input, 19, BitsEnum.Bit_2);
            blnOvr150Sw = m_objIO.GetBitIO(IOTypeEnum.Input, 19, BitsEnum.Bit_3);
            blnOvr100Sw = m_objIO.GetBitIO(IOTypeEnum.Input, 19, BitsEnum.Bit_4);
            blnOvr200Sw = m_objIO.GetBitIO(IOTypeEnum.Input, 19, BitsEnum.Bit_5);

            // This decision tree matches the spindle 1 decoder branch for branch, so the same
            // patterns map to the same percentages. A change to one table needs the same change in
            // the other to keep both spindles consistent.
            if (blnOvr50Sw == OnOffStateEnum.STATE_OFF)
            {
                if (blnOvr20Sw == OnOffStateEnum.STATE_OFF)
                {//2,1,0 = 000
                    if (blnOvr80Sw == OnOffStateEnum.STATE_OFF)
                    {
                        if (blnOvr150Sw == OnOffStateEnum.STATE_OFF && blnOvr100Sw == OnOffStateEnum.STATE_OFF && blnOvr200Sw == OnOffStateEnum.STATE_OFF)
                        {//5,4,3 = 000
                            GetS2OverrideRet = 50;
                        }//FRO = 50%
                    }//5,4,3 =XX0
                    else
                    {//3 = 1(on)
                        if (blnOvr150Sw == OnOffStateEnum.STATE_OFF)
                        {
                            if (blnOvr200Sw == OnOffStateEnum.STATE_OFF)
                            {//5,3 = 01
                                if (blnOvr100Sw == OnOffStateEnum.STATE_ON)
                                {//4=1
                                    GetS2OverrideRet = 130;
                                }//FRO = 130%
                            }//5,3 = 01
                        }//4=0
                        else
                        {//5 = 1
                            if (blnOvr100Sw == OnOffStateEnum.STATE_OFF)
                            {
                                if (blnOvr200Sw == OnOffStateEnum.STATE_OFF)
                                {//4,3 = 00
                                    GetS2OverrideRet = 110;
                                }//FRO = 110%
                            }//4,3 =0X
                            else
                            {//4 = 1
                                if (blnOvr200Sw == OnOffStateEnum.STATE_OFF)
                                {//3= 1
                                    GetS2OverrideRet = 140;
                                }//FRO = 140%
                            }//4=1
                        }//5=1
                    }//3=1
                }
                else
                {//2 = 1(on) (2 is on)
                    if (blnOvr80Sw == OnOffStateEnum.STATE_OFF)
                    {
                        if (blnOvr150Sw == OnOffStateEnum.STATE_OFF)
                        {
                            if (blnOvr200Sw == OnOffStateEnum.STATE_OFF)
                            {//5,4,3 = 000
                                if (blnOvr100Sw == OnOffStateEnum.STATE_ON)
                                {//1 = 1(on)
                                    GetS2OverrideRet = 160;
                                }//FRO = 160%
                            }
                        }//5,4,3 =XX0
                        else
                        {//3 = 1(on)
                            if (blnOvr200Sw == OnOffStateEnum.STATE_ON)
                            {//4=1
                                GetS2OverrideRet = 180;
                            }//FRO = 180%
                        }
                    }//4=0
                    else
                    {//5=1
                        if (blnOvr100Sw == OnOffStateEnum.STATE_ON)
                        {//4=0
                            if (blnOvr200Sw == OnOffStateEnum.STATE_OFF)
                            {
                                GetS2OverrideRet = 70;
                            }//FRO = 70%
                        }//FRO = 70%
                        else
                        {//100 = 0
                            if (blnOvr200Sw == OnOffStateEnum.STATE_OFF)
                            {
                                GetS2OverrideRet = 90;
                            }
                            else
                            {//4=1
                                GetS2OverrideRet = 120;
                            }//FRO = 120%
                        }
                    }
                }
            }
            else
            {
                if (blnOvr20Sw == OnOffStateEnum.STATE_OFF)
                {
                    if (blnOvr80Sw == OnOffStateEnum.STATE_OFF)
                    {
                        if (blnOvr150Sw == OnOffStateEnum.STATE_ON)
                        {
                            if (blnOvr100Sw == OnOffStateEnum.STATE_OFF)
                            {
                                if (blnOvr200Sw == OnOffStateEnum.STATE_ON)
                                {
                                    GetS2OverrideRet = 150;
                                }//FRO=150%
                            }//5,3 = 01
                        }//4=0
                    }//5,4,3 = XX1
                }
                else
                {
                    if (blnOvr80Sw == OnOffStateEnum.STATE_OFF)
                    {
                        if (blnOvr150Sw == OnOffStateEnum.STATE_ON)
                        {//5 = 1
                            if (blnOvr100Sw == OnOffStateEnum.STATE_ON)
                            {
                                if (blnOvr200Sw == OnOffStateEnum.STATE_ON)
                                {
                                    GetS2OverrideRet = 180;
                                }//FRO = 180%
                            }//5,3 = 01
                        }//4=0
                    }//5,4,3 = XX1
                }
            }

            return GetS2OverrideRet;
        }//End of GetS2Override()

        /// <summary>
        /// Spindle override in percent, decoded from the override switch inputs of spindle 1 or
        /// spindle 2; other spindles have no switches here.
        /// </summary>
        public int GetSpindlerateOverride(SpindleAxisIndexEnum enSpindleAxisIndex)
        {
            // The lock covers the whole decode, so the six bit reads of one call do not interleave
            // with another locked call on this instance.
            System.Threading.Monitor.Enter(this.MonitorObject);
            String strParameters = String.Format("(enSpindleAxisIndex {0}) - ", enSpindleAxisIndex);
            string strSource = "GetSpindlerateOverride";
            bool blnExceptionError = false;
            int intRet = 0;
            try
            {
                // Only SpindleAxis_1 and SpindleAxis_2 have decoders; every other index reaches
                // ThrowNE with intRet still 0.
                switch (enSpindleAxisIndex)
                {
                    case SpindleAxisIndexEnum.SpindleAxis_1:
                        intRet = GetS1Override();
                        break;
                    case SpindleAxisIndexEnum.SpindleAxis_2:
                        intRet = GetS2Override();
                        break;
                    default:
                        ThrowNE(strSource + strParameters, "Invalid spindle axis index");
                        break;
                }
                return intRet;
            }
            catch (Exception e)
            {
                blnExceptionError = true;
                AllExceptionHandler(strSource, strParameters, e);
            }
            finally
            {
                // Logged in finally with intRet. A failed call therefore logs "Return 0" with
                // blnExceptionError set, while a pattern the decoder does not know also logs 0 but
                // without the error flag.
                LogMessage(strSource, strParameters, String.Format(" Return {0},", intRet), Enumerations.LoggingLevelEnum.logGet, blnExceptionError);
                System.Threading.Monitor.Exit(this.MonitorObject);
            }
            // Reached only if AllExceptionHandler returns without throwing; the caller then gets
            // 0, the same value as for an unknown switch pattern.
            return 0;
        }

        /// <summary>
        /// Actual spindle speed in min-1.
        /// </summary>
        public int GetActualSpindlerate()
        {
            // Passes data id 1006 for this instance's subsystem to GetInt. The value is returned
            // as ReadData gives it, with no scaling or unit conversion in this method.
            return ReadData<int>("GetActualSpindlerate", "() - ", (ref int n) => m_objApi.GetInt(1006, 0, 0, ref n, m_nSubSystem));
        }

        /// <summary>
        /// Commanded spindle speed in min-1.
        /// </summary>
        public int GetCommandSpindlerate()
        {
            // Same read shape as the actual speed, with data id 1007.
            return ReadData<int>("GetCommandSpindlerate", "() - ", (ref int n) => m_objApi.GetInt(1007, 0, 0, ref n, m_nSubSystem));
        }

        /// <summary>
        /// Spindle load in percent.
        /// </summary>
        public double GetSpindleLoad()
        {
            // Read through GetFloat into a double, so a fractional load percentage is kept rather
            // than truncated.
            return ReadData<double>("GetSpindleLoad", "() - ", (ref double d) => m_objApi.GetFloat(1008, 0, 0, ref d, m_nSubSystem));
        }
        #endregion

    } // End of CSpindle class
} // End of Lorvelio.CLDATAPI.DataAPI namespace
