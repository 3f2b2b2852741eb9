using System;

namespace Lorvelio.CLDATAPI.DataAPI
{
    public class CMachine : CBase
    {
        /// <summary>
        /// Native module handle. Close frees it and sets it back to null, so a second Close does
        /// nothing.
        /// </summary>
        private unsafe HINSTANCE__* m_hDLL;
           
        #region " Initialization/Termination "

        public CMachine(String strLoggingName)
            : base("017", "CMachine", strLoggingName)
        {
        }

        public CMachine()
            : base("017", "CMachine")
        {
        }

        private void Class_Initialize_Renamed()
        {
        }
        #endregion



        /// <summary>
        /// Unloads the native library and clears CBase.m_blnInit. Because that flag is shared,
        /// every other instance sees the library as no longer initialised.
        /// </summary>
        public unsafe void Close()
        {
            String strDetails = "";         // String containing trace log on entry and exit
            String strParameters = "";      // String containing trace log parameters sent as is
            string strSource = "Close";
            System.Exception objException = null;

            System.Threading.Monitor.Enter(this.MonitorObject);
            bool blnExceptionError = false;

            try
            {
                // On Entry parameters
                strDetails += "(";
                strDetails += ") - ";
                HINSTANCE__* tempHINSTANCE__ = m_hDLL;
                // Guard for Close being called a second time, so the library is never freed twice.
                if (tempHINSTANCE__ != null)
                {
                    // unload okumacldll.dll
                    Module1.FreeLibrary(tempHINSTANCE__);
                    // Cleared after freeing so later calls do not reuse a stale handle.
                    m_hDLL = null;
                }//If
                CBase.m_blnInit = false;
            }
            catch (Exception e)
            {
                objException = e;
                blnExceptionError = true;
                AllExceptionHandler(strSource, strDetails, e);  // Logs and Rethrows the exception
            }
            finally
            {
                LogMessage(strSource, strDetails, strParameters, Enumerations.LoggingLevelEnum.logSet, blnExceptionError);

                System.Threading.Monitor.Exit(this.MonitorObject);
            }

        }//End of CMachine.Close()

        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected override void Dispose(bool blnDisposing)
        {
            // Both branches pass the flag straight through to the base class.
            if (blnDisposing)
            {
                base.Dispose(true);
            }
            else
            {
                base.Dispose(false);
            }
        }//End of CMachine.Dispose(()

        /// <summary>
        /// Opens the data API subsystems once for all instances; Close clears the flag again.
        /// </summary>
        public void Init()
        {
            System.Threading.Monitor.Enter(this.MonitorObject);
            String strParameters = "() - ";
            string strSource = "Init";
            bool blnExceptionError = false;
            try
            {
                if (CBase.m_blnInit == false)
                {
                    OpenSubSystems(strSource);
                    CBase.m_blnInit = true;
                }
            }
            catch (Exception e)
            {
                blnExceptionError = true;
                AllExceptionHandler(strSource, strParameters, e);
            }
            finally
            {
                LogMessage(strSource, strParameters, "initialize", Enumerations.LoggingLevelEnum.logSet, blnExceptionError);
                System.Threading.Monitor.Exit(this.MonitorObject);
            }
        }

        /// <summary>
        /// NotRun while no program runs, Running while one does.
        /// </summary>
        public Enumerations.ExecutionModeEnum GetExecutionMode()
        {
            sbyte nValue = ReadData<sbyte>("GetExecutionMode", "() - ", (ref sbyte n) => m_objApi.GetByte(1901, 0, 0, ref n, m_nSubSystem));
            return nValue == 0 ? Enumerations.ExecutionModeEnum.NotRun : Enumerations.ExecutionModeEnum.Running;
        }

        /// <summary>
        /// The mode byte holds one bit each for manual (0x20), MDI (0x40) and auto (0x80).
        /// </summary>
        public Enumerations.OperationModeEnum GetOperationMode()
        {
            sbyte nValue = ReadData<sbyte>("GetOperationMode", "() - ", (ref sbyte n) => m_objApi.GetByte(1004, 0, 0, ref n, m_nSubSystem));
            switch (nValue)
            {
                case 0x20:
                    return Enumerations.OperationModeEnum.Manual;
                case 0x40:
                    return Enumerations.OperationModeEnum.MDI;
                case -0x80:
                    return Enumerations.OperationModeEnum.Auto;
            }
            ThrowNE("GetOperationMode", String.Format("Invalid operation mode: {0}", nValue));
            return Enumerations.OperationModeEnum.Auto;
        }

        /// <summary>
        /// The side of a two-sided machine that the operation panel has selected.
        /// </summary>
        public Enumerations.MachineSideEnum GetMachineSelection()
        {
            sbyte nValue = ReadData<sbyte>("GetMachineSelection", "() - ", (ref sbyte n) => m_objApi.GetByte(1102, 0, 0, ref n, 19));
            return nValue == 0 ? Enumerations.MachineSideEnum.RightSide : Enumerations.MachineSideEnum.LeftSide;
        }

        /// <summary>
        /// Message of the current alarm on one side of the machine; empty when none is raised.
        /// </summary>
        public String GetCurrentAlarm(Enumerations.MachineSideEnum enMachineSide)
        {
            String strParameters = String.Format("(enMachineSide {0}) - ", enMachineSide);
            short nSide = (short)GetMachineSide(enMachineSide, "GetCurrentAlarm", 2);
            return ReadData<String>("GetCurrentAlarm", strParameters, (ref String s) => m_objApi.GetByString(5009, 0, 0, 0, ref s, nSide)) ?? "";
        }

        /// <summary>
        /// The current alarm of this instance's subsystem: number, level, code and message.
        /// </summary>
        public CCurrentAlarm GetCurrentAlarm()
        {
            String strParameters = "() - ";
            int intNumber = ReadData<int>("GetCurrentAlarm", strParameters, (ref int n) => m_objApi.GetInt(5008, 0, 0, ref n, m_nSubSystem));
            sbyte nLevel = ReadData<sbyte>("GetCurrentAlarm", strParameters, (ref sbyte n) => m_objApi.GetByte(5011, 0, 0, ref n, m_nSubSystem));
            String strCode = ReadData<String>("GetCurrentAlarm", strParameters, (ref String s) => m_objApi.GetByString(5007, 0, 0, 0, ref s, m_nSubSystem));
            String strMessage = ReadData<String>("GetCurrentAlarm", strParameters, (ref String s) => m_objApi.GetByString(5009, 0, 0, 0, ref s, m_nSubSystem));
            return new CCurrentAlarm(intNumber, (Enumerations.OSPAlarmLevelEnum)nLevel, 0, strCode ?? "", strMessage ?? "", "", "");
        }

    }//End of CMachine class
}
