// Stand-in for the grinder command interop (Lorvelio.Interop.GCMDAPI): no controller answers, so every
// command returns NoController.Code and GetLastErrorMsg gives NoController.Message.
namespace Lorvelio.Interop.GCMDAPI
{
	public class NCGCommand
	{
		public string GetLastErrorMsg() { return NoController.Message; }

		public short SelectMainProgram(string strMainProgram, string strSubProgram, string strSystemSubstituteProgram, string strProgramName) { return NoController.Code; }
		public short SelectScheduleProgram(string strFileName) { return NoController.Code; }
	}
}
