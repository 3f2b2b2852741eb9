/*
 * Opens and closes the controller data API and reads machine-wide status. Init opens the NC_RUN,
 * NC_PLC and NC_COM subsystems once and stores the common variable count in a shared CBase field.
 * Construction and Close clear the static CBase.m_blnInit, so any CMachine instance resets it for
 * every CBase object. The getters go through GetData, which passes a message string to each lambda
 * for CheckErrorCode and the throw helpers.
 */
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
		[DllImport("kernel32.dll")]
		private static extern bool FreeLibrary(IntPtr hModule);

		/// <summary>
		/// The logging name goes to CBase; otherwise this matches the parameterless constructor. A
		/// failure before blnSucceeded is set disposes the object.
		/// </summary>
		public CMachine(string strLoggingName) : base("008", "CMachine", strLoggingName)
		{
			bool blnSucceeded = false;
			checked
			{
				try
				{
					CBase.m_blnInit = false;
					this.m_intMaxPowerOnTime = 359999999;
					this.m_intMinPowerOnTime = 0;
					blnSucceeded = true;
				}
				finally
				{
					if (!blnSucceeded)
					{
						base.Dispose(true);
					}
				}
			}
		}

		/// <summary>
		/// Because this clears CBase.m_blnInit, creating another CMachine makes the next Init
		/// reopen the subsystems.
		/// </summary>
		public CMachine() : base("008", "CMachine")
		{
			bool blnSucceeded = false;
			checked
			{
				try
				{
					CBase.m_blnInit = false;
					this.m_intMaxPowerOnTime = 359999999;
					this.m_intMinPowerOnTime = 0;
					blnSucceeded = true;
				}
				finally
				{
					if (!blnSucceeded)
					{
						base.Dispose(true);
					}
				}
			}
		}

		public void SetDataUnit(DataUnitEnum enDataUnit)
		{
			Monitor.Enter(this.MonitorObject);
			bool blnException = false;
			string strParam = "";
			string strFullMethodName = "";
			string strSource = "SetDataUnit";
			checked
			{
				try
				{
					strParam = strParam + "(" + string.Format("enDataUnit {0}", Enum.GetName(typeof(DataUnitEnum), enDataUnit));
					strParam += ")";
					if (enDataUnit != DataUnitEnum.Unit_mm)
					{
						if (enDataUnit != DataUnitEnum.Unit_Inch)
						{
							string strErrorMessage = string.Format("{0}", "Invalid Data Unit");
							this.ThrowNE(strFullMethodName, strErrorMessage);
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
					blnException = true;
					this.AllExceptionHandler(strSource, strParam, ex);
				}
				finally
				{
					this.LogMessage(strSource, strParam, strFullMethodName, LoggingLevelEnum.logSet, blnException);
					Monitor.Exit(this.MonitorObject);
				}
			}
		}

		public void Close()
		{
			Monitor.Enter(this.MonitorObject);
			bool blnException = false;
			string strParam = "";
			string strFullMethodName = "";
			string strSource = "Close";
			checked
			{
				try
				{
					strParam += "(";
					strParam += ") - ";
					strFullMethodName += string.Format("{0}{1}", strSource, strParam);
					// The handle is cleared after freeing, so a second Close skips FreeLibrary.
					if (this.m_hDLL != IntPtr.Zero)
					{
						CMachine.FreeLibrary(this.m_hDLL);
						this.m_hDLL = IntPtr.Zero;
					}
					CBase.m_blnInit = false;
				}
				catch (Exception ex)
				{
					blnException = true;
					this.AllExceptionHandler(strSource, strParam, ex);
				}
				finally
				{
					this.LogMessage(strSource, strParam, strFullMethodName, LoggingLevelEnum.logSet, blnException);
					Monitor.Exit(this.MonitorObject);
				}
			}
		}

		[HandleProcessCorruptedStateExceptions]
		protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			// Both branches end in base.Dispose with the same flag, and the finally makes base
			// disposal run even if the try block throws.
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

		/// <summary>
		/// Library handle released by Close.
		/// </summary>
		private IntPtr m_hDLL;

		private int m_intMaxPowerOnTime;

		private int m_intMinPowerOnTime;

		/// <summary>
		/// Opens the controller data API subsystems once. Constructing a CMachine or calling Close
		/// clears the flag, so the next Init opens them again.
		/// </summary>
		public void Init()
		{
			this.GetData("Init", "() - ", strMessage =>
			{
				if (!CBase.m_blnInit)
				{
					// The run subsystem is opened first because its status tells a disabled API
					// specification (-5) apart from a controller that is not running (any other
					// non-zero value).
					short nStatus = CBase.m_objApi.Init(NC_RUN);
					if (nStatus == -5)
					{
						this.ThrowSpecE(strMessage, "API Specification is not enabled yet");
					}
					if (nStatus != 0)
					{
						this.ThrowAE(strMessage, "NC is not running or core API cannot be supported by NC yet");
					}
					// If either of these fails, m_blnInit stays false, so the next Init starts
					// again from the run subsystem.
					this.CheckErrorCode(CBase.m_objApi.Init(NC_PLC), strMessage);
					this.CheckErrorCode(CBase.m_objApi.Init(NC_COM), strMessage);
					short nCount = 0;
					// Data id 2011 on the run subsystem gives the common variable count that
					// CVariables.GetCommonVariableCount later returns.
					this.CheckErrorCode(CBase.m_objApi.GetSInt(2011, 0, 0, ref nCount, NC_RUN), strMessage);
					CBase.m_intMaxCommonVariables = nCount;
					CBase.m_blnInit = true;
				}
				// Init discards the flag that GetData returns.
				return CBase.m_blnInit;
			}, LoggingLevelEnum.logSet);
		}

		public ExecutionModeEnum GetExecutionMode()
		{
			return this.GetData("GetExecutionMode", "() - ", strMessage =>
			{
				sbyte nValue = 0;
				this.CheckErrorCode(CBase.m_objApi.GetByte(1901, 0, 0, ref nValue, this.m_nSubSystem), strMessage);
				return this.ToState(nValue, ExecutionModeEnum.NotRun, ExecutionModeEnum.Running, strMessage);
			});
		}

		/// <summary>
		/// The controller reports 0 for Auto, 1 for MDI and 2 for Manual.
		/// </summary>
		public OperationModeEnum GetOperationMode()
		{
			return this.GetData("GetOperationMode", "() - ", strMessage =>
			{
				sbyte nValue = 0;
				this.CheckErrorCode(CBase.m_objApi.GetByte(1902, 0, 0, ref nValue, this.m_nSubSystem), strMessage);
				// A raw value with no matching OperationModeEnum member is rejected through
				// ThrowNE instead of being cast into an undefined enum value.
				if (!Enum.IsDefined(typeof(OperationModeEnum), (int)nValue))
				{
					this.ThrowNE(strMessage, string.Format("Invalid operation mode: {0}", nValue));
				}
				return (OperationModeEnum)nValue;
			});
		}

		/// <summary>
		/// Reads one bit of NC status address 19; the enum value is the bit number.
		/// </summary>
		public OnOffStateEnum GetNCStatus(NCStatusEnum enNCStatus)
		{
			return this.GetData("GetNCStatus", string.Format("(enNCStatus {0}) - ", enNCStatus), strMessage =>
			{
				sbyte nValue = 0;
				this.CheckErrorCode(CBase.m_objApi.GetBit(19, 0, (short)enNCStatus, ref nValue, this.m_nSubSystem), strMessage);
				return this.ToState(nValue, OnOffStateEnum.OFF, OnOffStateEnum.ON, strMessage);
			});
		}

		/// <summary>
		/// Needs the NCCurrentAlarm licence feature.
		/// </summary>
		public CCurrentAlarm GetCurrentAlarm()
		{
			return this.GetData("GetCurrentAlarm", "() - ", strMessage =>
			{
				// The feature check comes first, so without the licence feature no alarm data is
				// read.
				this.ValidateFeatureSet(FeatureSetEnum.NCCurrentAlarm, strMessage);
				int intNumber = 0, intObject = 0;
				sbyte nLevel = 0;
				string[] strTexts = new string[] { "", "", "", "" };
				this.CheckErrorCode(CBase.m_objApi.GetInt(2101, 0, 0, ref intNumber, this.m_nSubSystem), strMessage);
				// The level byte is later cast to OSPAlarmLevelEnum without a membership check.
				this.CheckErrorCode(CBase.m_objApi.GetByte(2102, 0, 0, ref nLevel, this.m_nSubSystem), strMessage);
				this.CheckErrorCode(CBase.m_objApi.GetInt(2103, 0, 0, ref intObject, this.m_nSubSystem), strMessage);
				for (int i = 0; i < strTexts.Length; i++)
				{
					// Indexes 0 to 3 of data id 2104 become, in order, the alarm code, alarm
					// message, object message and character string.
					this.CheckErrorCode(CBase.m_objApi.GetByString(2104, (short)i, 0, 0, ref strTexts[i], this.m_nSubSystem), strMessage);
				}
				return new CCurrentAlarm(intNumber, (OSPAlarmLevelEnum)nLevel, intObject, strTexts[0], strTexts[1], strTexts[2], strTexts[3]);
			});
		}
	}
}
