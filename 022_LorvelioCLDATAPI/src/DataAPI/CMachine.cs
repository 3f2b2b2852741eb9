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

    }//End of CMachine class
}
