// Stand-in for the mill command interop (Lorvelio.Interop.MCMDAPI): no controller answers, so every
// command returns NoController.Code and GetLastErrorMsg gives NoController.Message.
namespace Lorvelio.Interop.MCMDAPI
{
	public class NCMCommand
	{
		public string GetLastErrorMsg() { return NoController.Message; }

		public int SelectMainProgram(string strMainProgram, string strSubProgram, string strProgramName, short nFileReadMode) { return NoController.Code; }
		public int ProgramCancel() { return NoController.Code; }
		public int SelectScheduleProgram(string strFileName) { return NoController.Code; }
		public int RestartSequence(string strSequence, string strRepeat, sbyte nAxisOrder, sbyte nMidBlock, short nRelativeBlocks) { return NoController.Code; }
		public int InputOneBlockData(string strBlock) { return NoController.Code; }
		public int GenerateThincAlarm(short nLevel, string strMessage) { return NoController.Code; }
		public int ClearThincAlarmD() { return NoController.Code; }
		public int CycleStart() { return NoController.Code; }
		public int CycleStep() { return NoController.Code; }
		public int CycleStop() { return NoController.Code; }
		public int ResetProgram() { return NoController.Code; }
		public int put_FeedrateOverride(short nValue) { return NoController.Code; }
		public int put_SpindlerateOverride(short nValue) { return NoController.Code; }
		public int MopEdit(short nToolNo, short nClassNo) { return NoController.Code; }
		public int MopDelete(short nToolNo, short nClassNo) { return NoController.Code; }
		public int ChangeDsp(byte nMode, string strScreenName) { return NoController.Code; }
		public int EachTolDataSet(string strTool, short nATCType, short nPotIndex) { return NoController.Code; }
		public int CrntTolDataSet(string strTool, short nATCType) { return NoController.Code; }
		public int NxTolDataSet(string strTool, short nATCType) { return NoController.Code; }
		public int PotDataSet(string strPot, short nATCType) { return NoController.Code; }
		public int ToolCancel(short nATCType) { return NoController.Code; }
		public int AtcpDspClr() { return NoController.Code; }
		public int AtcpPnidxSet(short nPotNo) { return NoController.Code; }
		public int TlidSrcPotNoGrSr(int nGroupNo, int nSerialNo) { return NoController.Code; }
		public int TlidSrcPotTlName(string strToolName) { return NoController.Code; }
		public int TidToolSet(short nPotNo, short nDummyFlag, string strGroupNo, string strSerialNo, string strToolName) { return NoController.Code; }
		public int TidToolSetRdmAtc(short nToolNo, short nDummyFlag, string strGroupNo, string strSerialNo, string strToolName, short nPotNo) { return NoController.Code; }
		public int ToolSelect(short nPotNo, string strToolKind) { return NoController.Code; }
		public int SetManageLife(short nPotNo, sbyte nStatus) { return NoController.Code; }
		public int SetIdStatus(short nPotNo, sbyte nStatus) { return NoController.Code; }
	}
}
