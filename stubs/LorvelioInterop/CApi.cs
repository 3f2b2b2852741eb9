// Stand-in for the controller data API client (Lorvelio.DataApi.CApi over the controller's data DLL):
// no controller runs here, so every read and write answers NoController.Code and leaves its output
// unchanged; GetErrorMessage gives NoController.Message.
using System.Security;
using Lorvelio.Interop;

namespace Lorvelio.DataApi
{
	public class CApi
	{
		public CApi(SecureString strFunctionTable, SecureString strLibrary)
		{
		}

		public short Init(short nSubSystem) { return NoController.Code; }
		public short Update(short nUpdateType, short nSubSystem) { return NoController.Code; }
		public void Close() { }

		public short GetBit(int nDataId, short nIndex1, short nBit, ref sbyte nValue, short nSubSystem) { return NoController.Code; }
		public short GetByte(int nDataId, short nIndex1, short nIndex2, ref sbyte nValue, short nSubSystem) { return NoController.Code; }
		public short GetSInt(int nDataId, short nIndex1, short nIndex2, ref short nValue, short nSubSystem) { return NoController.Code; }
		public short GetInt(int nDataId, short nIndex1, short nIndex2, ref int nValue, short nSubSystem) { return NoController.Code; }
		public short GetFloat(int nDataId, short nIndex1, short nIndex2, ref double dblValue, short nSubSystem) { return NoController.Code; }
		public short GetByString(int nDataId, short nIndex1, short nIndex2, short nIndex3, ref string strValue, short nSubSystem) { return NoController.Code; }
		public short SetFloat(int nDataId, short nIndex1, short nIndex2, double dblValue, short nSubSystem) { return NoController.Code; }
		public short GetIO(string strLabel, ref string strReturnedLabel) { return NoController.Code; }

		public short GetErrorMessage(short nErrorCode, ref string strFunctionName, ref string strMessage, ref int intError, ref string strError, short nSubSystem)
		{
			strMessage = NoController.Message;
			strError = NoController.Message;
			intError = nErrorCode;
			return 0;
		}
	}
}
