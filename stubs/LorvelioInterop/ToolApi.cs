// Stand-in for the controller tool-offset interop (ToolApi) of the P300 controls: every call answers
// NoController.Code.
using System.Runtime.InteropServices;

namespace Lorvelio.Interop.P300SLP
{
	[ComImport, Guid("3c5e2a10-7d41-4f6b-9a0e-25c1d3b40a01"), CoClass(typeof(ToolApiClass))]
	public partial interface ToolApi
	{
		int LockApi();
		int UnLockApi();
		int SetToolOffsetByStr(short nToolNo, short nEdge, short nCuttingPosition, short nAxis, short nDataType, string strValue);
		int AddToolOffsetByStr(short nToolNo, short nEdge, short nCuttingPosition, short nAxis, short nDataType, string strValue);
		int CalToolOffsetByStr(short nToolNo, short nEdge, short nCuttingPosition, short nAxis, short nDataType, string strValue);
	}

	public partial class ToolApiClass : ToolApi
	{
		public int LockApi() { return NoController.Code; }
		public int UnLockApi() { return NoController.Code; }
		public int SetToolOffsetByStr(short nToolNo, short nEdge, short nCuttingPosition, short nAxis, short nDataType, string strValue) { return NoController.Code; }
		public int AddToolOffsetByStr(short nToolNo, short nEdge, short nCuttingPosition, short nAxis, short nDataType, string strValue) { return NoController.Code; }
		public int CalToolOffsetByStr(short nToolNo, short nEdge, short nCuttingPosition, short nAxis, short nDataType, string strValue) { return NoController.Code; }
	}
}

namespace Lorvelio.Interop.P300SLP.Net4
{
	public interface ToolApi : P300SLP.ToolApi { }
	public class ToolApiClass : P300SLP.ToolApiClass, ToolApi { }
}

namespace Lorvelio.Interop.P300L.Net4
{
	public interface ToolApi : P300SLP.ToolApi { }
	public class ToolApiClass : P300SLP.ToolApiClass, ToolApi { }

	public static class CPErrorMsg
	{
		public const int cpErrP300L_Unsupported_Function = 1;
		public const int cpErrP300L_Lock = 2;
		public const int cpErrP300L_SetToolOffset = 3;
		public const int cpErrP300L_AddToolOffset = 4;
		public const int cpErrP300L_CalcToolOffset = 5;
	}

	public enum P300LDataTypeEnum
	{
		Common_DATATYPE_MM = 0,
		Common_DATATYPE_INCH = 1
	}

	public enum P300LToolSubSystemEnum
	{
		Common_TOOLSUBSYS_P = 0,
		Common_TOOLSUBSYS_N = 1,
		Common_TOOLSUBSYS_L = 2,
		Common_TOOLSUBSYS_S = 3,
		Common_TOOLSUBSYS_C = 4
	}
}
