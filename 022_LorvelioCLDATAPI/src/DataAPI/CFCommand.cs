/*
 * Declares the abstract tool-offset command contract that a control-specific subclass completes.
 * Set, add and calculate each have two overloads: one addressed by offset index and subsystem, and
 * one addressed by tool number, edge and cutting position. Lock and UnLock sit alongside them.
 * Shared protected helpers turn a caller's data-unit flag and axis choice into short or text codes
 * for subclasses to pass on.
 */
namespace Lorvelio.CLDATAPI.DataAPI
{
	using System;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	using System.Threading;
    using Lorvelio.CLDATAPI.Enumerations;

	/// <summary>
	/// Subclasses must override all eight abstract members, which are the six offset overloads plus
	/// Lock and UnLock; the override in this document answers the offset-index overloads with
	/// NotSupportedException.
	/// </summary>
	public abstract class CFCommand : CBase
	{
		#region Constructors

		/// <summary>
		/// Every subclass hands CBase the same two strings, a fixed code and this class name,
		/// regardless of its own type name.
		/// </summary>
		public CFCommand() : base("040", "CFCommand")
		{

		}

		#endregion

		#region Functions

		#region SetToolOffset

		[MethodImpl(MethodImplOptions.Synchronized)]
		public abstract void SetToolOffset(int intOffsetIndex, ToolOffsetAxisIndexEnum enAxisIndex, double dblValue, ToolSubSystemEnum enToolSubSystem, int intDataUnit);

		/// <summary>
		/// This is the tool-number overload. blnMultiEdgesTool is marshalled as a one-byte value,
		/// and in the override shown it decides whether enEdgeNo is used at all.
		/// </summary>
		[MethodImpl(MethodImplOptions.Synchronized)]
		public abstract void SetToolOffset(int intToolNo, ToolOffsetAxisIndexEnum enAxisIndex, ToolEdgeEnum enEdgeNo, ToolCuttingPositionEnum enToolCuttingPosition, double dblValue, int intDataUnit, [MarshalAs(UnmanagedType.U1)]bool blnMultiEdgesTool);

		#endregion

		#region AddToolOffset

		[MethodImpl(MethodImplOptions.Synchronized)]
		public abstract void AddToolOffset(int intOffsetIndex, ToolOffsetAxisIndexEnum enAxisIndex, double dblValue, ToolSubSystemEnum enToolSubSystem, int intDataUnit);

		[MethodImpl(MethodImplOptions.Synchronized)]
		public abstract void AddToolOffset(int intToolNo, ToolOffsetAxisIndexEnum enAxisIndex, ToolEdgeEnum enEdgeNo, ToolCuttingPositionEnum enToolCuttingPosition, double dblValue, int intDataUnit, [MarshalAs(UnmanagedType.U1)]bool blnMultiEdgesTool);

		#endregion

		#region CalToolOffset

		[MethodImpl(MethodImplOptions.Synchronized)]
		public abstract void CalToolOffset(int intOffsetIndex, ToolOffsetAxisIndexEnum enAxisIndex, double dblValue, ToolSubSystemEnum enToolSubSystem, int intDataUnit);

		[MethodImpl(MethodImplOptions.Synchronized)]
        public abstract void CalToolOffset(int intToolNo, ToolOffsetAxisIndexEnum enAxisIndex, ToolEdgeEnum enEdgeNo, ToolCuttingPositionEnum enToolCuttingPosition, double dblValue, int intDataUnit, [MarshalAs(UnmanagedType.U1)]bool blnMultiEdgesTool);

		#endregion

        #region Lock 2725

        [MethodImpl(MethodImplOptions.Synchronized)]
        public abstract void Lock();

        #endregion

        #region UnLock 2730

        [MethodImpl(MethodImplOptions.Synchronized)]
        public abstract void UnLock();

        #endregion

		#region Internal private sub functions

		/// <summary>
		/// This private sub function will get the style data unit
		/// </summary>
		/// <param name="intDataUnit">Data unit index</param>
		protected short GetStyleDataUnit(int intDataUnit)
		{
            short shtStyleDataUnit;
			// Only 1 selects 6; every other value, including 0 and negatives, falls to 3, so an
			// unexpected unit never raises an error here.
			if (intDataUnit == 1)
			{
				shtStyleDataUnit = 6;
			}
			else
			{
				shtStyleDataUnit = 3;
			}
            return shtStyleDataUnit;
		}

        //for those functions that have int and enum axis index

        /// <summary>
        /// Get short type axis index
        /// </summary>
        /// <param name="enAxisIndex">Axis index</param>
        protected short GetAxisIndex(ToolOffsetAxisIndexEnum enAxisIndex)
		{
            short shtToolAxis;

            // Only X, Z and YI map to codes; any other enum value reaches default and throws, and
            // a value cast from an undefined number appears in the message as that number.
            switch (enAxisIndex)
            {
                case ToolOffsetAxisIndexEnum.X_Axis:
                    shtToolAxis = 0;
                    break;
                case ToolOffsetAxisIndexEnum.Z_Axis:
                    shtToolAxis = 1;
                    break;
                    //YI axis = 5 for P300S
                case ToolOffsetAxisIndexEnum.YI_Axis:
                    shtToolAxis = 5;
                   break;
                default:
                    string strEnAxisIndex = ((ToolOffsetAxisIndexEnum)enAxisIndex).ToString();
					throw new NotSupportedException(string.Format("Invalid Axis index {0} ", strEnAxisIndex));
            }

            return shtToolAxis;
		}

        //for those functions that have string and double type axis index
        /// <summary>
        /// Get string type axis index
        /// </summary>
        /// <param name="strAxisIndex">Axis index</param>
        protected string GetAxisIndex(string strAxisIndex)
		{
            string strToolAxis;

            // The comparison ignores case, so "x", "Z" and "yi" are all accepted, and a null
            // string never compares equal and ends in the exception below. It yields the same
            // codes as the enum overload, but as text.
            if (String.Compare(strAxisIndex, "X", true) == 0)
            {
                strToolAxis = "0";
            }
            else if (String.Compare(strAxisIndex, "Z", true) == 0)
            {
                strToolAxis = "1";
            }
            //YI axis = 5 for P300S
            else if (String.Compare(strAxisIndex, "YI", true) == 0)
            {
                strToolAxis = "5";
            }
            else
            {
                throw new NotSupportedException(string.Format("Invalid Axis index {0} ", strAxisIndex));
            }

            return strToolAxis;
		}

		#endregion

		#endregion

	}
}
