// Stand-in for the lathe command interop (Lorvelio.Interop.LCMDAPI): no controller answers, so every
// command returns NoController.Code and GetLastErrorMsg gives NoController.Message.
namespace Lorvelio.Interop.LCMDAPI
{
	public interface INCLCommand
	{
		int InputOneBlockData(string strBlock);
		int GenerateThincAlarmWithSystem(short nLevel, string strMessage, short nSubSystem);
		int ClearThincAlarmDWithSystem(short nSubSystem);
		int CycleStart();
		int CycleStep();
		int CycleStop();
		int ResetProgram();
		int put_FeedrateOverride(short nValue);
		int put_SpindlerateOverride(short nValue);
		int ToolOffsetAddConstant(sbyte nOption, short nOffsetNo, sbyte nAxis, sbyte nSubSystem);
		int ToolOffsetSubtractConstant(sbyte nOption, short nOffsetNo, sbyte nAxis, sbyte nSubSystem);
		int ToolOffsetAddConstantMulti(sbyte nOption, short nOffsetNo, sbyte nAxis, sbyte nSubSystem, sbyte nCuttingPosition);
		int ToolOffsetSubtractConstantMulti(sbyte nOption, short nOffsetNo, sbyte nAxis, sbyte nSubSystem, sbyte nCuttingPosition);
		int ToolOffsetCalculate(short nOffsetNo, sbyte nAxis, sbyte nSubSystem, string strValue);
		int ToolOffsetCalculateOneTouch(short nOffsetNo, short nAxis, short nSubSystem);
		int ToolOffsetCalculateMeasurement(short nOffsetNo, short nAxis, short nDirection, short nSubSystem);
		int ChangeDsp(byte nMode, string strScreenName);
	}

	public class NCLCommand : INCLCommand
	{
		public string GetLastErrorMsg() { return NoController.Message; }

		public int InputOneBlockData(string strBlock) { return NoController.Code; }
		public int GenerateThincAlarmWithSystem(short nLevel, string strMessage, short nSubSystem) { return NoController.Code; }
		public int ClearThincAlarmDWithSystem(short nSubSystem) { return NoController.Code; }
		public int CycleStart() { return NoController.Code; }
		public int CycleStep() { return NoController.Code; }
		public int CycleStop() { return NoController.Code; }
		public int ResetProgram() { return NoController.Code; }
		public int put_FeedrateOverride(short nValue) { return NoController.Code; }
		public int put_SpindlerateOverride(short nValue) { return NoController.Code; }
		public int ToolOffsetAddConstant(sbyte nOption, short nOffsetNo, sbyte nAxis, sbyte nSubSystem) { return NoController.Code; }
		public int ToolOffsetSubtractConstant(sbyte nOption, short nOffsetNo, sbyte nAxis, sbyte nSubSystem) { return NoController.Code; }
		public int ToolOffsetAddConstantMulti(sbyte nOption, short nOffsetNo, sbyte nAxis, sbyte nSubSystem, sbyte nCuttingPosition) { return NoController.Code; }
		public int ToolOffsetSubtractConstantMulti(sbyte nOption, short nOffsetNo, sbyte nAxis, sbyte nSubSystem, sbyte nCuttingPosition) { return NoController.Code; }
		public int ToolOffsetCalculate(short nOffsetNo, sbyte nAxis, sbyte nSubSystem, string strValue) { return NoController.Code; }
		public int ToolOffsetCalculateOneTouch(short nOffsetNo, short nAxis, short nSubSystem) { return NoController.Code; }
		public int ToolOffsetCalculateMeasurement(short nOffsetNo, short nAxis, short nDirection, short nSubSystem) { return NoController.Code; }
		public int ChangeDsp(byte nMode, string strScreenName) { return NoController.Code; }

		public int SelectMainProgram(string strMainProgram, string strSubProgram, string strSystemSubProgram, string strProgramName) { return NoController.Code; }
		public int SelectMainProgramVfoe(string strMainProgram, string strSubProgram, string strSystemSubProgram, string strProgramName, sbyte nSide) { return NoController.Code; }
		public int SelectScheduleProgram(string strFileName) { return NoController.Code; }
		public int SelectScheduleProgramVfoe(string strFileName, sbyte nSide) { return NoController.Code; }
		public int ProgramCancel() { return NoController.Code; }
		public int RestartSequence(string strSequence, string strOrderNumber) { return NoController.Code; }
		public int EachTolDataSet(short nToolNo, short nToolKind, short nToolSize, short nReturnMagazine, short nPotNo) { return NoController.Code; }
		public int NxTolDataSet(short nToolNo, short nToolKind, short nToolSize, short nReturnMagazine) { return NoController.Code; }
		public int TrtTolDataSet(short nToolNo, short nToolKind, short nToolSize, short nReturnMagazine, short nTurretStation) { return NoController.Code; }
		public int ToolIDDataSet(int nGroupNo, int nSerialNo, short nToolKind, short nEdges, short nToolSize, short nAngle, sbyte nReturnMagazine, short nPotNo, sbyte nTurret) { return NoController.Code; }
		public int ToolIDAddSubtractConstant(int nCount, int nWearSelect, int nOffsetNo, int nAxis, sbyte nTurret) { return NoController.Code; }
		public int GraphLineAnimSelect() { return NoController.Code; }
		public int Graph2D3DSelect() { return NoController.Code; }
		public int GraphWorkDelete() { return NoController.Code; }
		public int GraphWorkStart() { return NoController.Code; }
		public int Real3DSpindleModeChange() { return NoController.Code; }
		public int AnimAutoScale() { return NoController.Code; }
		public int GraphModeChange(short nMode) { return NoController.Code; }
		public int GraphStandardScaleManu(string strScale) { return NoController.Code; }
		public int GraphWideScale() { return NoController.Code; }
		public int GraphWideScaleSet(short nFrame) { return NoController.Code; }
		public int GraphScaleEnd() { return NoController.Code; }
		public int GraphScaleShift(short nShift) { return NoController.Code; }
	}
}
