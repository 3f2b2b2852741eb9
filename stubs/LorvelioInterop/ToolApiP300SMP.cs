// Stand-in for the tool-setting interop of the P300 mill controls (Lorvelio.Interop.P300SMP.Net4.ToolApi):
// no controller answers, so every call returns NoController.Code.
namespace Lorvelio.Interop.P300SMP.Net4
{
	public class ToolApi
	{
		public int LockApi() { return NoController.Code; }
		public int UnLockApi() { return NoController.Code; }
		public int RegisterSimpleTool(int nToolNo, short nToolKind, short nDiameterKind, short nWeightKind, short nHeightKind, string strMaxSpeed, short nAttachKind, short nThroughSpindle) { return NoController.Code; }
		public int AttachTool(byte nKind, short nPotNo, int nToolNo) { return NoController.Code; }
		public int AttachDummyTool(short nPotNo) { return NoController.Code; }
		public int DetachTool(byte nKind, short nPotNo) { return NoController.Code; }
		public int DeleteTool(int nToolNo) { return NoController.Code; }
	}
}
