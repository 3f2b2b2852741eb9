using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Threading;
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CIO : CBase
	{
		/// <summary>
		/// Resolves a label to an address and reads the value with the width given by Size: bit,
		/// word or double word.
		/// </summary>
		public CIOAddress GetIO(string strLabel)
		{
			CIOAddress cioaddress = null;
			Monitor.Enter(this.MonitorObject);
			bool flag = false;
			string text = "";
			string strArgs = text;
			string text2 = text;
			string currentMethod = MethodBase.GetCurrentMethod().ToString();
			checked
			{
				CIOAddress result;
				try
				{
					strArgs = strArgs + "(" + string.Format("strLabel {0}", strLabel);
					strArgs += ") - ";
					text2 += string.Format("{0}{1}", currentMethod, strArgs);
					cioaddress = this.LabelToIOAddress(strLabel);
					// When the address is negative, no read is made and the object is returned
					// without a value being read.
					if (cioaddress.Address >= 0)
					{
						IOAddressSizeEnum size = cioaddress.Size;
						if (size != IOAddressSizeEnum.Bit)
						{
							if (size != IOAddressSizeEnum.Word)
							{
								// Any other size raises ThrowNE; only DWord reaches the long-word
								// read.
								if (size != IOAddressSizeEnum.DWord)
								{
									string str = string.Format("{0}", "Invalid I/O size for this label: " + strLabel);
									this.ThrowNE(text2, str);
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
					flag = true;
					this.AllExceptionHandler(currentMethod, strArgs, ex);
				}
				finally
				{
					// The log records the resolved address, or "Nothing" when the label could not
					// be resolved.
					if (cioaddress != null)
					{
						text2 += string.Format("Return IO type  {0} - ", ((IOTypeEnum)cioaddress.IOType).ToString());
						text2 += string.Format("Return IO Size  {0} - ", ((IOAddressSizeEnum)cioaddress.Size).ToString());
						int address = cioaddress.Address;
						text2 += string.Format("Return IO Address {0} - ", address.ToString());
						text2 += string.Format("Return Bit  {0} - ", ((BitsEnum)cioaddress.Bit).ToString());
					}
					else
					{
						text2 += string.Format("Return {0}, ", "Nothing");
					}
					this.LogMessage(currentMethod, strArgs, text2, LoggingLevelEnum.logGet, flag);
					Monitor.Exit(this.MonitorObject);
				}
				// Reached only after AllExceptionHandler has handled an exception without
				// rethrowing it.
				return null;
			}
		}
	}
}
