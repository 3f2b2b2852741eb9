// Stand-in for the tool-setting calls of the P300 lathe interop (Lorvelio.Interop.P300SLP.ToolApi and
// Lorvelio.Interop.P300L.ToolApi) that the lathe command API calls: every call answers NoController.Code.
namespace Lorvelio.Interop.P300SLP
{
	public partial interface ToolApi
	{
		int AttachTool(short nSubSystem, byte nLocation, int nTarget, int nToolNo);
		int DetachTool(short nSubSystem, byte nLocation, int nTarget);
		int DeleteTool(int nToolNo);
		int DeleteEdge(int nToolNo, short nEdge);
		int DeletePosition(short nToolNo, short nEdge, short nCuttingPosition);
		int RegisterSimpleTool(int nToolNo, short nEdge, short nToolKind, short nToolSize, int nSpindle, int nBaseCuttingPosition, string strAngle, short nLocation);
		int RegisterSimpleEdge(short nToolNo, short nEdge, int nSpindle, int nBaseCuttingPosition, string strAngle);
		int RegisterSimplePosition(short nToolNo, short nEdge, short nCuttingPosition, int nSpindle, int nBaseCuttingPosition, string strAngle);
	}

	public partial class ToolApiClass
	{
		public int AttachTool(short nSubSystem, byte nLocation, int nTarget, int nToolNo) { return NoController.Code; }
		public int DetachTool(short nSubSystem, byte nLocation, int nTarget) { return NoController.Code; }
		public int DeleteTool(int nToolNo) { return NoController.Code; }
		public int DeleteEdge(int nToolNo, short nEdge) { return NoController.Code; }
		public int DeletePosition(short nToolNo, short nEdge, short nCuttingPosition) { return NoController.Code; }
		public int RegisterSimpleTool(int nToolNo, short nEdge, short nToolKind, short nToolSize, int nSpindle, int nBaseCuttingPosition, string strAngle, short nLocation) { return NoController.Code; }
		public int RegisterSimpleEdge(short nToolNo, short nEdge, int nSpindle, int nBaseCuttingPosition, string strAngle) { return NoController.Code; }
		public int RegisterSimplePosition(short nToolNo, short nEdge, short nCuttingPosition, int nSpindle, int nBaseCuttingPosition, string strAngle) { return NoController.Code; }
	}
}

namespace Lorvelio.Interop.P300L
{
	public class ToolApi : P300SLP.ToolApiClass { }
}
