using System;
using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using System.Threading;
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CMachine : CBase
	{
		/// <summary>
		/// Used by Close to release the module handle held in m_hDLL.
		/// </summary>
		[DllImport("kernel32.dll")]
		private static extern bool FreeLibrary(IntPtr hModule);

		/// <summary>
		/// The static CBase.m_blnInit is cleared for every instance, not only for this one.
		/// Power-on time is limited to the range 0 to 359999999.
		/// </summary>
		public CMachine(string strLoggingName) : base("008", "CMachine", strLoggingName)
		{
			bool flag = false;
			checked
			{
				try
				{
					CBase.m_blnInit = false;
					this.m_intMaxPowerOnTime = 359999999;
					this.m_intMinPowerOnTime = 0;
					flag = true;
				}
				finally
				{
					if (!flag)
					{
						base.Dispose(true);
					}
				}
			}
		}

		public CMachine() : base("008", "CMachine")
		{
			bool flag = false;
			checked
			{
				try
				{
					CBase.m_blnInit = false;
					this.m_intMaxPowerOnTime = 359999999;
					this.m_intMinPowerOnTime = 0;
					flag = true;
				}
				finally
				{
					if (!flag)
					{
						base.Dispose(true);
					}
				}
			}
		}

		/// <summary>
		/// Maps mm to 0 and inch to 1. Any other value is rejected through ThrowNE.
		/// </summary>
		public void SetDataUnit(DataUnitEnum enDataUnit)
		{
			Monitor.Enter(this.MonitorObject);
			bool flag = false;
			string text = "";
			string text2 = text;
			string text3 = text;
			string strSource = "SetDataUnit";
			checked
			{
				try
				{
					text2 = text2 + "(" + string.Format("enDataUnit {0}", Enum.GetName(typeof(DataUnitEnum), enDataUnit));
					text2 += ")";
					DataUnitEnum dataUnitEnum = enDataUnit;
					if (dataUnitEnum != DataUnitEnum.Unit_mm)
					{
						if (dataUnitEnum != DataUnitEnum.Unit_Inch)
						{
							string strErrorMessage = string.Format("{0}", "Invalid Data Unit");
							this.ThrowNE(text3, strErrorMessage);
						}
						this.m_intDataUnit = 1;
					}
					else
					{
						this.m_intDataUnit = 0;
					}
				}
				catch (Exception ex)
				{
					flag = true;
					this.AllExceptionHandler(strSource, text2, ex);
				}
				finally
				{
					this.LogMessage(strSource, text2, text3, LoggingLevelEnum.logSet, flag);
					Monitor.Exit(this.MonitorObject);
				}
			}
		}

		/// <summary>
		/// Frees the module at most once: the handle is zeroed after release, so a second Close
		/// skips FreeLibrary.
		/// </summary>
		public void Close()
		{
			Monitor.Enter(this.MonitorObject);
			bool flag = false;
			string text = "";
			string text2 = text;
			string text3 = text;
			string strSource = "Close";
			checked
			{
				Exception ex;
				try
				{
					text2 += "(";
					text2 += ") - ";
					text3 += string.Format("{0}{1}", strSource, text2);
					IntPtr intPtr = this.m_hDLL;
					bool flag2 = intPtr != IntPtr.Zero;
					if (flag2)
					{
						CMachine.FreeLibrary(this.m_hDLL);
						this.m_hDLL = IntPtr.Zero;
					}
					// Clears the static initialised flag shared by all CBase instances.
					CBase.m_blnInit = false;
				}
				catch (Exception ex2)
				{
					ex = ex2;
					flag = true;
					this.AllExceptionHandler(strSource, text2, ex);
				}
				finally
				{
					this.LogMessage(strSource, text2, text3, LoggingLevelEnum.logSet, flag);
					Monitor.Exit(this.MonitorObject);
				}
			}
		}

		/// <summary>
		/// In both branches the call is passed to the base Dispose with the same disposing value.
		/// </summary>
		[HandleProcessCorruptedStateExceptions]
		protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			if (disposing)
			{
				try
				{
				}
				finally
				{
					base.Dispose(true);
				}
			}
			else
			{
				base.Dispose(false);
			}
		}

		private IntPtr m_hDLL;

		private int m_intMaxPowerOnTime;

		private int m_intMinPowerOnTime;
	}
}
