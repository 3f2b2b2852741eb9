using System;
using Lorvelio.CLDATAPI.Enumerations;
using System.Reflection;

namespace Lorvelio.CLDATAPI.DataAPI
{
    /// <summary>
    /// CIOAddress
    /// 
    /// CIOAddress is a class which is a representation of a structure of the IOAddress.
    /// </summary>
    /// <remarks></remarks>
    public class CIOAddress
    {
        //local variable(s) to hold property value(s)
        private int m_intAddress;   //local copy
        /// <summary>
        /// Bit is read only when Size is neither Word nor DWord. See CIO.GetIO.
        /// </summary>
        private BitsEnum m_enBit;
        private IOAddressSizeEnum m_enSize;
        private IOTypeEnum m_enType;
        /// <summary>
        /// Holds a word, long-word or single-bit reading. A bit reading is stored as 0 or 1 through
        /// an int cast of the state enum.
        /// </summary>
        private long m_lngValue;

        // Load default value
        public CIOAddress()
        {
            // Default state is address 0, bit 0, and type and size None. With size None, a read
            // through GetIO goes down the single-bit path.
            this.m_intAddress = 0;
            this.m_enBit = BitsEnum.Bit_0;
            this.m_enType = IOTypeEnum.None;
            this.m_enSize = IOAddressSizeEnum.None;
            this.m_lngValue = 0;
        }

        /// <summary>
        /// Address
        /// </summary>
        /// <returns>None</returns>
        /// <remarks>
        /// Gets or sets the address
        /// </remarks>
        public int Address
        {
            get
            {
                return m_intAddress;
            }
            set
            {
                m_intAddress = value;
            }
        }//Address

        /// <summary>
        /// Bit
        /// </summary>
        /// <returns>None</returns>
        /// <remarks>
        /// Gets or sets the bit
        /// </remarks>
        public BitsEnum Bit
        {
            get
            {
                return m_enBit;
            }
            set
            {
                this.m_enBit = value;
            }
        }//Bit

        public IOAddressSizeEnum Size
        {
            get
            {
                return m_enSize;
            }
            set
            {
                m_enSize = value;
            }
        } // Size

        public IOTypeEnum IOType
        {
            get
            {
                return m_enType;
            }
            set
            {
                m_enType = value;
            }
        } // IOType

        public long Value
        {
            get
            {
                return m_lngValue;
            }
            set
            {
                m_lngValue = value;
            }
        } // Value
    }   // End of CIOAddress class



    /// <summary>
    /// CIO
    ///
    /// CIO is a class which is a representation of the IO Subsystem in DNCAPI
    /// </summary>
    /// <remarks></remarks>
    public class CIO : CBase
    {
        #region " Public Methods for received data from NC embodiment "

        /// <summary>
        /// GetIO
        ///
        /// Method will resolve the IO label to an IO address and read its current value.
        /// </summary>
        /// <returns>The IO address with its value</returns>
        /// <remarks>
        ///     Implemented as a function, the property value is placed in CIOAddress object, returned by the function.
        ///
        ///     Exceptions:        
        ///     other exceptions  - General Exception
        /// </remarks>
        public CIOAddress GetIO(string strLabel)
        {
            // Stays null if LabelToIOAddress throws. The finally block then logs "Nothing" instead
            // of the address fields.
            CIOAddress objIOAddress = null;     // IO Address to be returned after resolving it from IO label

            // The lock is entered before the try block, and only the finally block below releases
            // it.
            System.Threading.Monitor.Enter(this.MonitorObject);
            String strParameters = "";      // String containing trace log parameters sent as is
            String strDetails = "";         // String containing trace log on entry and exit

            // Uses reflection to get the method signature text, which serves as the log source
            // name.
            String curMethodName = System.Reflection.MethodBase.GetCurrentMethod().ToString();
            bool blnExceptionError = false;

            try
            {
                strParameters += "(";
                strParameters += String.Format("strLabel {0}", strLabel);
                strParameters += ") - ";
                strDetails += String.Format("{0}{1}", curMethodName, strParameters);

                objIOAddress = LabelToIOAddress(strLabel);
                // A negative address marks a label that could not be resolved. The object is
                // returned unchanged with Value still 0.
                if (objIOAddress.Address < 0)
                {
                    // Return empty
                }//If objIOAddress.Address < 0 Then
                else
                {
                    // Only Word and DWord get multi-bit reads. Every other size, None included,
                    // reads the single bit named by Bit.
                    switch (objIOAddress.Size)  // Follow legacy code.  Anything not word or long word is treated as a bit
                    {
                        case IOAddressSizeEnum.Word:
                            objIOAddress.Value = GetWordIO(objIOAddress.IOType, objIOAddress.Address);
                            break;
                        case IOAddressSizeEnum.DWord:
                            objIOAddress.Value = GetLongWordIO(objIOAddress.IOType, objIOAddress.Address);
                            break;
                        default:
                            // The on/off state enum is cast to int, so Value holds its numeric
                            // code rather than a boolean.
                            objIOAddress.Value = (int)GetBitIO(objIOAddress.IOType, objIOAddress.Address, objIOAddress.Bit);
                            break;
                    } // Select objIOAddress.Size
                }//If objIOAddress.Address < 0


                return objIOAddress;
            } // Try
            catch (Exception e)
            {
                blnExceptionError = true;
                // Rethrows, so the return null after the try block is not reached after an
                // exception.
                AllExceptionHandler(curMethodName, strParameters, e);   // Logs and rethrows
            } 
            finally
            {
                // Also runs on the success path after the return value is set, so a successful
                // call logs the resolved address.
                if (objIOAddress != null)
                {
                    // Print Return Value(s)
                    strDetails += String.Format("Return IO type  {0} - ", objIOAddress.IOType.ToString());
                    strDetails += String.Format("Return IO Size  {0} - ", objIOAddress.Size.ToString());
                    strDetails += String.Format("Return IO Address {0} - ", objIOAddress.Address.ToString());
                    strDetails += String.Format("Return Bit  {0} - ", objIOAddress.Bit.ToString());
                }//if objIOAddress isn't empty
                else
                {
                    strDetails += String.Format("Return {0}, ", "Nothing");
                }//if objIOAddress is empty
                LogMessage(curMethodName, strParameters, strDetails, Enumerations.LoggingLevelEnum.logGet, blnExceptionError);

                System.Threading.Monitor.Exit(this.MonitorObject);
            }
            // Needed only so the compiler sees every path return a value. AllExceptionHandler
            // rethrows before this line is reached.
            return null;
        }//CIO.GetIO()

        #endregion

    } // End of CIO class

} // End of Lorvelio.CLDATAPI.DataAPI namespace
