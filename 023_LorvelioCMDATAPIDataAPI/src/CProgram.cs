/*
 * Reads program state from the controller and owns a CSpec and a COptionalParameter created in its
 * constructor. Dispose(true) disposes both children through Class_Terminate before CBase disposal.
 * The text and integer getters pass a data id to the inherited GetTextData and GetIntData.
 */
using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CProgram : CBase
	{
		private COptionalParameter m_objOptionaParameter;

		private CSpec m_objSpec;

		public CProgram() : base("017", "CProgram")
		{
			bool blnSucceeded = false;
			checked
			{
				try
				{
					this.m_objSpec = new CSpec();
					this.m_objOptionaParameter = new COptionalParameter();
					blnSucceeded = true;
				}
				finally
				{
					// If either child constructor throws, the base object is disposed.
					if (!blnSucceeded)
					{
						base.Dispose(true);
					}
				}
			}
		}

		private void Class_Terminate()
		{
			if (this.m_objSpec != null)
			{
				this.m_objSpec.Dispose();
			}
			if (this.m_objOptionaParameter != null)
			{
				this.m_objOptionaParameter.Dispose();
			}
		}

		[HandleProcessCorruptedStateExceptions]
		protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			if (disposing)
			{
				try
				{
					// Child disposal sits in try, so the finally still disposes the base if a
					// child's Dispose throws.
					this.Class_Terminate();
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

		public string GetActiveProgramName()
		{
			// Data ids 5001, 5004 and 5010 give the program name, the program file name and the
			// default path.
			return this.GetTextData("GetActiveProgramName", 5001);
		}

		public string GetActiveProgramFileName()
		{
			return this.GetTextData("GetActiveProgramFileName", 5004);
		}

		public string GetDefaultProgramPath()
		{
			return this.GetTextData("GetDefaultProgramPath", 5010);
		}

		/// <summary>
		/// The cycle-complete signal is PLC bit 8 of address 5.
		/// </summary>
		public bool CycleComplete()
		{
			return this.GetData("CycleComplete", "() - ", strMessage =>
			{
				sbyte nValue = 0;
				this.CheckErrorCode(CBase.m_objApi.GetBit(903, 5, 8, ref nValue, NC_PLC), strMessage);
				return this.ToState(nValue, false, true, strMessage);
			});
		}

		public int GetCurrentBlockNumber()
		{
			return this.GetIntData("GetCurrentBlockNumber", 5020);
		}
	}
}
