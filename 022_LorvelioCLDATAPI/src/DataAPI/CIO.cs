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
        public CIO()
            : base("035", "CIO")
        {
        }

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


        /// <summary>
        /// On/off state of bit enBit (0-15) at an input or output address.
        /// </summary>
        public OnOffStateEnum GetBitIO(IOTypeEnum enIO, int intAddressIndex, BitsEnum enBit)
        {
            String strParameters = String.Format("(enIO {0}, intAddressIndex {1}, enBit {2}) - ", enIO, intAddressIndex, enBit);
            if ((int)enBit < 0 || (int)enBit > 15)
            {
                ThrowNE("GetBitIO" + strParameters, "Invalid I/O bit number");
            }
            int intDataId = GetIODataId(enIO, 901, ref intAddressIndex);
            sbyte nValue = ReadData<sbyte>("GetBitIO", strParameters, (ref sbyte n) => m_objApi.GetBit(intDataId, (short)intAddressIndex, (short)enBit, ref n, 2));
            return nValue == 0 ? OnOffStateEnum.OFF : OnOffStateEnum.ON;
        }

        /// <summary>
        /// The 16 bits of a word address, 0 to 65535.
        /// </summary>
        public int GetWordIO(IOTypeEnum enIO, int intAddressIndex)
        {
            String strParameters = String.Format("(enIO {0}, intAddressIndex {1}) - ", enIO, intAddressIndex);
            int intDataId = GetIODataId(enIO, 2901, ref intAddressIndex);
            short nValue = ReadData<short>("GetWordIO", strParameters, (ref short n) => m_objApi.GetSInt(intDataId, (short)intAddressIndex, 0, ref n, 2));
            return nValue < 0 ? nValue + 65536 : nValue;
        }

        /// <summary>
        /// The 32 bits of a long word address, 0 to 4294967295.
        /// </summary>
        public long GetLongWordIO(IOTypeEnum enIO, int intAddressIndex)
        {
            String strParameters = String.Format("(enIO {0}, intAddressIndex {1}) - ", enIO, intAddressIndex);
            int intDataId = GetIODataId(enIO, 3901, ref intAddressIndex);
            int intValue = ReadData<int>("GetLongWordIO", strParameters, (ref int n) => m_objApi.GetInt(intDataId, (short)intAddressIndex, 0, ref n, 2));
            return intValue < 0 ? intValue + 4294967296L : intValue;
        }

        /// <summary>
        /// Inputs use intInputDataId; outputs the next id, with output addresses counted from 512.
        /// </summary>
        private int GetIODataId(IOTypeEnum enIO, int intInputDataId, ref int intAddressIndex)
        {
            switch (enIO)
            {
                case IOTypeEnum.Input:
                    return intInputDataId;
                case IOTypeEnum.Output:
                    intAddressIndex -= 512;
                    return intInputDataId + 1;
            }
            ThrowNE("get I/O", String.Format("Invalid I/O variable type: {0}", (int)enIO));
            return 0;
        }

        /// <summary>
        /// Resolves a label through the controller's I/O table, which answers its address form:
        /// I or Q, then X (bit), W (word) or D (long word), then the address and, for a bit, "." and
        /// the bit number, e.g. "IX3.6". A label the table does not hold gives Address -1.
        /// </summary>
        private CIOAddress LabelToIOAddress(string strLabel)
        {
            CIOAddress objIOAddress = new CIOAddress();
            objIOAddress.Address = -1;
            if (String.IsNullOrEmpty(strLabel))
            {
                ThrowNE("LabelToIOAddress", "Invalid label");
            }
            string strReturned = "";
            short nError = m_objApi.GetIO(strLabel, ref strReturned);
            if (nError == -3 || nError == -4)
            {
                return objIOAddress;
            }
            CheckErrorCode(nError, String.Format("LabelToIOAddress(strLabel {0})", strLabel));

            objIOAddress.IOType = strReturned.StartsWith("I") ? IOTypeEnum.Input : strReturned.StartsWith("Q") ? IOTypeEnum.Output : IOTypeEnum.None;
            int intSize = strReturned.Length < 3 ? -1 : "XWD".IndexOf(strReturned[1]);
            if (objIOAddress.IOType == IOTypeEnum.None || intSize < 0)
            {
                ThrowNE("LabelToIOAddress", String.Format("Invalid I/O label: {0}", strReturned));
            }
            objIOAddress.Size = (IOAddressSizeEnum)intSize;
            string[] strParts = strReturned.Substring(2).Split('.');
            objIOAddress.Address = Convert.ToInt32(strParts[0], 10);
            if (objIOAddress.Size == IOAddressSizeEnum.Bit && strParts.Length > 1)
            {
                objIOAddress.Bit = (BitsEnum)Convert.ToInt32(strParts[1], 10);
            }
            return objIOAddress;
        }

        #endregion

    } // End of CIO class

} // End of Lorvelio.CLDATAPI.DataAPI namespace
