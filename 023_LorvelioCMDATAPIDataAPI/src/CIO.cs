/*
 * Reads PLC input and output signals from the controller, either by label or by address. GetIO
 * asks LabelToIOAddress to turn a label into a CIOAddress. It then reads the value with GetBitIO,
 * GetWordIO or GetLongWordIO according to the address size and stores it in Value. The three
 * readers pick their data id through GetIODataId and query the NC_PLC subsystem rather than
 * m_nSubSystem. GetIO holds the object's monitor around the whole sequence and logs the resolved
 * address in finally.
 */
using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Threading;
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CIO : CBase
	{
		public CIOAddress GetIO(string strLabel)
		{
			CIOAddress cioaddress = null;
			Monitor.Enter(this.MonitorObject);
			bool blnException = false;
			string strArgs = "";
			string strFullMethodName = "";
			string currentMethod = MethodBase.GetCurrentMethod().ToString();
			checked
			{
				CIOAddress result;
				try
				{
					strArgs = strArgs + "(" + string.Format("strLabel {0}", strLabel);
					strArgs += ") - ";
					strFullMethodName += string.Format("{0}{1}", currentMethod, strArgs);
					cioaddress = this.LabelToIOAddress(strLabel);
					// An Address of -1 means the address text did not parse, so the object is
					// returned with Value left at 0 and no controller read.
					if (cioaddress.Address >= 0)
					{
						IOAddressSizeEnum size = cioaddress.Size;
						if (size != IOAddressSizeEnum.Bit)
						{
							if (size != IOAddressSizeEnum.Word)
							{
								if (size != IOAddressSizeEnum.DWord)
								{
									string strErrorMessage = string.Format("{0}", "Invalid I/O size for this label: " + strLabel);
									this.ThrowNE(strFullMethodName, strErrorMessage);
								}
								cioaddress.Value = this.GetLongWordIO(cioaddress.IOType, cioaddress.Address);
							}
							else
							{
								cioaddress.Value = (long)this.GetWordIO(cioaddress.IOType, cioaddress.Address);
							}
						}
						else
						{
							cioaddress.Value = (long)this.GetBitIO(cioaddress.IOType, cioaddress.Address, cioaddress.Bit);
						}
					}
					result = cioaddress;
					return result;
				}
				catch (Exception ex)
				{
					blnException = true;
					this.AllExceptionHandler(currentMethod, strArgs, ex);
				}
				finally
				{
					// The finally appends the resolved type, size, address and bit to the log
					// text, or "Nothing" when the label lookup failed before cioaddress was set.
					if (cioaddress != null)
					{
						strFullMethodName += string.Format("Return IO type  {0} - ", cioaddress.IOType.ToString());
						strFullMethodName += string.Format("Return IO Size  {0} - ", cioaddress.Size.ToString());
						strFullMethodName += string.Format("Return IO Address {0} - ", cioaddress.Address.ToString());
						strFullMethodName += string.Format("Return Bit  {0} - ", cioaddress.Bit.ToString());
					}
					else
					{
						strFullMethodName += string.Format("Return {0}, ", "Nothing");
					}
					this.LogMessage(currentMethod, strArgs, strFullMethodName, LoggingLevelEnum.logGet, blnException);
					Monitor.Exit(this.MonitorObject);
				}
				// Reached only when AllExceptionHandler returns instead of throwing, so the caller
				// then gets null.
				return null;
			}
		}

		public OnOffStateEnum GetBitIO(IOTypeEnum enIO, int intAddressIndex, BitsEnum enBit)
		{
			return this.GetData("GetBitIO", string.Format("(enIO {0}, intAddressIndex {1}, enBit {2}) - ", enIO, intAddressIndex, enBit), strMessage =>
			{
				// Bits 0 to 15 are accepted. Any other BitsEnum value goes to ThrowNE before the
				// controller is asked.
				if (enBit < BitsEnum.Bit_0 || enBit > BitsEnum.Bit_15)
				{
					this.ThrowNE(strMessage, "Invalid I/O bit number");
				}
				sbyte nValue = 0;
				// Inputs read data id 901 and outputs 902. The address index is narrowed to short
				// in a checked cast, so an index above 32767 raises OverflowException.
				this.CheckErrorCode(CBase.m_objApi.GetBit(this.GetIODataId(enIO, 901, strMessage), checked((short)intAddressIndex), (short)enBit, ref nValue, NC_PLC), strMessage);
				return this.ToState(nValue, OnOffStateEnum.OFF, OnOffStateEnum.ON, strMessage);
			});
		}

		/// <summary>
		/// The 16 bits of the word, 0 to 65535.
		/// </summary>
		public int GetWordIO(IOTypeEnum enIO, int intAddressIndex)
		{
			return this.GetData("GetWordIO", string.Format("(enIO {0}, intAddressIndex {1}) - ", enIO, intAddressIndex), strMessage =>
			{
				short nValue = 0;
				this.CheckErrorCode(CBase.m_objApi.GetSInt(this.GetIODataId(enIO, 2901, strMessage), checked((short)intAddressIndex), 0, ref nValue, NC_PLC), strMessage);
				// The short is reinterpreted as unsigned: a raw -1 becomes 65535 and -32768
				// becomes 32768.
				return (int)(ushort)nValue;
			});
		}

		/// <summary>
		/// The 32 bits of the double word, 0 to 4294967295.
		/// </summary>
		public long GetLongWordIO(IOTypeEnum enIO, int intAddressIndex)
		{
			return this.GetData("GetLongWordIO", string.Format("(enIO {0}, intAddressIndex {1}) - ", enIO, intAddressIndex), strMessage =>
			{
				int intValue = 0;
				this.CheckErrorCode(CBase.m_objApi.GetInt(this.GetIODataId(enIO, 3901, strMessage), checked((short)intAddressIndex), 0, ref intValue, NC_PLC), strMessage);
				// This applies the same reinterpretation to 32 bits, so a raw -1 becomes
				// 4294967295. Data ids are 3901 for inputs and 3902 for outputs.
				return (long)(uint)intValue;
			});
		}

		/// <summary>
		/// Inputs use intInputDataId and outputs the id after it.
		/// </summary>
		private int GetIODataId(IOTypeEnum enIO, int intInputDataId, string strMessage)
		{
			// Any type other than Input or Output, such as None, is reported through ThrowNE with
			// its numeric value.
			if (enIO != IOTypeEnum.Input && enIO != IOTypeEnum.Output)
			{
				this.ThrowNE(strMessage, string.Format("Invalid I/O variable type: {0}", (int)enIO));
			}
			return enIO == IOTypeEnum.Input ? intInputDataId : intInputDataId + 1;
		}

		/// <summary>
		/// The controller turns a label into its address text: I or Q (input or output), then X, W
		/// or D (bit, word or double word), then the address and, for a bit, "." and the bit number,
		/// e.g. "IX17.3". An address text of another shape leaves Address at -1.
		/// </summary>
		private CIOAddress LabelToIOAddress(string strLabel)
		{
			return this.GetData("LabelToIOAddress", string.Format("(strLabel {0}) - ", strLabel), strMessage =>
			{
				if (string.IsNullOrEmpty(strLabel))
				{
					this.ThrowNE(strMessage, "Invalid label");
				}
				string strAddress = "";
				this.CheckErrorCode(CBase.m_objApi.GetIO(strLabel, ref strAddress), strMessage);
				CIOAddress objAddress = new CIOAddress();
				objAddress.Address = -1;
				// Only the first two characters decide type and size; e.g. "QW5" gives Output and
				// Word.
				objAddress.IOType = strAddress.StartsWith("I") ? IOTypeEnum.Input : strAddress.StartsWith("Q") ? IOTypeEnum.Output : IOTypeEnum.None;
				objAddress.Size = strAddress.Length < 2 ? IOAddressSizeEnum.None
					: strAddress[1] == 'X' ? IOAddressSizeEnum.Bit : strAddress[1] == 'W' ? IOAddressSizeEnum.Word
					: strAddress[1] == 'D' ? IOAddressSizeEnum.DWord : IOAddressSizeEnum.None;
				if (objAddress.IOType == IOTypeEnum.None || objAddress.Size == IOAddressSizeEnum.None)
				{
					this.ThrowNE(strMessage, string.Format("Invalid I/O label: {0}", strAddress));
				}
				// For "QW5" the text after the two leading characters is "5", a single part as a
				// word needs, so Address becomes 5.
				string[] strParts = strAddress.Substring(2).Split('.');
				int intAddress, intBit = 0;
				// The part count must match the size, two for a bit and one otherwise, so "IX17"
				// or "QW5.1" keep Address at -1.
				if (int.TryParse(strParts[0], out intAddress) && strParts.Length == (objAddress.Size == IOAddressSizeEnum.Bit ? 2 : 1)
					&& (strParts.Length == 1 || int.TryParse(strParts[1], out intBit)))
				{
					objAddress.Address = intAddress;
					// For a word or double word intBit stays 0, so Bit is Bit_0.
					objAddress.Bit = (BitsEnum)intBit;
				}
				return objAddress;
			});
		}
	}
}
