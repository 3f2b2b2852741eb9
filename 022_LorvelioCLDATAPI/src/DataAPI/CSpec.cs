using System;
using Lorvelio.CLDATAPI.Enumerations;

namespace Lorvelio.CLDATAPI.DataAPI
{
    /// <summary>
    /// CSpec
    ///
    /// CSpec is a class which is a representation of the Spec Subsystem.
    /// </summary>
    /// <remarks></remarks>
    public class CSpec : CBase
    {

        #region " Initializaion/Termination "

        /// <summary>
        /// Spec subsystem wrapper, with code "027".
        /// </summary>
        public CSpec()
            : base("027", "CSpec")
        {
        }

        #endregion

        #region " Public Methods for received data from NC embodiment "

        /// <summary>
        /// GetMachineSerialNumber
        /// </summary>
        /// <returns>None</returns>
        /// <remarks>
        /// Will return the machine's serial number
        /// </remarks>
        public string GetMachineSerialNumber()
        {
            System.Threading.Monitor.Enter(this.MonitorObject);
            String strParameters = "";      // String containing trace log parameters sent as is
            String strDetails = "";         // String containing trace log on entry and exit

            String strSource = "GetMachineSerialNumber";
            bool blnExceptionError = false;
            string GetMachineSerialNumberRet = "";

            try
            {
                // On Entry parameters
                strParameters += "(";
                strParameters += ") - ";
                // strDetails is assigned with = here, which replaces any earlier text rather than
                // appending to it.
                strDetails = String.Format("{0}{1}", strSource, strParameters);

                // The NC returns the serial as an integer. Its decimal text is what callers get,
                // so leading zeros cannot appear.
                int intSerialNumber = GetMachineSerial();

                GetMachineSerialNumberRet = intSerialNumber.ToString();
                return GetMachineSerialNumberRet;
            }
            catch (Exception e)
            {
                blnExceptionError = true;
                // Rethrows. The return null below is reached only as far as the compiler is
                // concerned.
                AllExceptionHandler(strSource, strParameters, e);   // Logs and rethrows
            }
            finally
            {
                // Print Return Value(s)
                strDetails += String.Format(" Return {0},", GetMachineSerialNumberRet.ToString());
                // The finally block runs even on a normal return, logging the returned serial. On
                // failure it logs an empty string.
                LogMessage(strSource, strParameters, strDetails, Enumerations.LoggingLevelEnum.logGet, blnExceptionError);

                System.Threading.Monitor.Exit(this.MonitorObject);
            }
            return null;
         }

        /// <summary>
        /// IsValidSystem
        /// </summary>
        /// <returns>Boolean</returns>
        /// <remarks>
        ///       This overloaded method tell if the control library supports the sub system number for this machine's control.
        ///       Exceptions:        
        ///           SPINV           - The value of the sub system is not withing the valid range
        ///       other exceptions    - General Exception
        /// </remarks>
        public bool IsValidSystem(SubSystemEnum enSubSystem)
        {
            System.Threading.Monitor.Enter(this.MonitorObject);
            String strParameters = "";      // String containing trace log parameters sent as is
            String strDetails = "";         // String containing trace log on entry and exit

            bool IsValidSystemRet = false;
            String strSource = "IsValidSystem";
            bool blnExceptionError = false;

            try
            {
                // On Entry parameters
                strParameters += "(";
                strParameters += String.Format("enSubSystem {0}", Enum.GetName(typeof(SubSystemEnum), (int)enSubSystem));
                strParameters += ") - ";
                strParameters += String.Format("Subsystem {0} - ", Enum.GetName(typeof(SubSystemEnum), this.m_intCurrentSubSystem));
                strDetails = String.Format("{0}{1}", strSource, strParameters);

                strDetails += String.Format("Is valid subsystem {0}", Enum.GetName(typeof(SubSystemEnum), (int)enSubSystem));

                // Accepts 0 through 14 inclusive. Values outside that range throw before the NC is
                // queried.
                if ((int)enSubSystem < 0 || (int)enSubSystem > 14)
                {
                    String errMessage = String.Format("{0}", "Invalid sub system");
                    ThrowNE(strDetails, errMessage);
                }
                // Passing the range check does not make a subsystem supported. The NC answer
                // decides that and can still be false.
                IsValidSystemRet = IsValidSubSystem(enSubSystem);
                return IsValidSystemRet;
            }
            catch (Exception e)
            {
                blnExceptionError = true;
                AllExceptionHandler(strSource, strDetails, e);  // Logs and Rethrows the exception
            }
            finally
            {
                // Print the return value(s)
                strDetails += String.Format(" Return {0},", IsValidSystemRet.ToString());
                LogMessage(strSource, strParameters, strDetails, Enumerations.LoggingLevelEnum.logGet, blnExceptionError);

                System.Threading.Monitor.Exit(this.MonitorObject);
            }
            // Reached only in theory, because the catch block rethrows.
            return false;
        }

        // Need to hide the base class' GetControlType() as it's method prototype is the same as this one.
        new public ControlTypeEnum GetControlType()
        {
            // The new modifier hides the base member, so a call through a CBase reference still
            // goes to the base method directly.
            return base.GetControlType();
        }

        /// <summary>
        /// First word of the machine registration text.
        /// </summary>
        public string GetMachineName()
        {
            string strValue = ReadData<string>("GetMachineName", "() - ", (ref string s) => m_objApi.GetByString(5915, 0, 0, 0, ref s, 14)) ?? "";
            return strValue.Split(' ')[0];
        }

        /// <summary>
        /// Bit intBit (0-7) of NC specification code intSpecCodeIndex (1-32).
        /// </summary>
        public bool GetSpecCode(int intSpecCodeIndex, int intBit)
        {
            if (intSpecCodeIndex > 32)
            {
                ThrowNE("GetSpecCode", "Invalid Spec Code address index");
            }
            return GetSpecBit("GetSpecCode", 2, intSpecCodeIndex, intBit, 14);
        }

        /// <summary>
        /// Bit intBit of B specification code intSpecCodeIndex.
        /// </summary>
        public bool GetBSpecCode(int intSpecCodeIndex, int intBit)
        {
            return GetSpecBit("GetBSpecCode", 1906, intSpecCodeIndex, intBit, 14);
        }

        // The PLC specification codes tell the machine's build (turrets, spindles, magazine).
        new public bool GetPLCSpecCode(int intIndex, int intBit)
        {
            return base.GetPLCSpecCode(intIndex, intBit);
        }

        new public bool GetPLCSpecCode2(int intIndex, int intBit)
        {
            return base.GetPLCSpecCode2(intIndex, intBit);
        }
        #endregion

    } // End of CSpec class

} // End of Lorvelio.CLDATAPI.DataAPI namespace
