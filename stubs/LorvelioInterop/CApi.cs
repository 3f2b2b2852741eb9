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
		public short GetInputLabel(int intAddress, int intBit, int intSize, ref string strLabel) { return NoController.Code; }
		public short GetOutputLabel(int intAddress, int intBit, int intSize, ref string strLabel) { return NoController.Code; }

		// Range reads (one value per index from nIndex1 to nIndex2) and a read with a text length.
		public short GetByte(int nDataId, short nIndex1, short nIndex2, short nIndex3, ref int[] arrValues, short nSubSystem) { return NoController.Code; }
		public short GetFloat(int nDataId, short nIndex1, short nIndex2, short nIndex3, ref double[] arrValues, short nSubSystem) { return NoController.Code; }
		public short GetByString(int nDataId, short nIndex1, short nIndex2, short nIndex3, ref string strValue, short nLength, short nSubSystem) { return NoController.Code; }
		public short UpdateText(short nDataId, short nLength, short nLines, ref string strValue, ref int nType, ref int nIndex, ref short[] arrValues, short nSubSystem) { return NoController.Code; }

		// Writes: Set stores the value, Add adds it to the current one, Cal applies it as a measured value.
		public short SetByte(int nDataId, short nIndex1, short nIndex2, sbyte nValue, short nSubSystem) { return NoController.Code; }
		public short AddByte(int nDataId, short nIndex1, short nIndex2, sbyte nValue, short nSubSystem) { return NoController.Code; }
		public short SetSInt(int nDataId, short nIndex1, short nIndex2, short nValue, short nSubSystem) { return NoController.Code; }
		public short AddSInt(int nDataId, short nIndex1, short nIndex2, short nValue, short nSubSystem) { return NoController.Code; }
		public short SetInt(int nDataId, short nIndex1, short nIndex2, int nValue, short nSubSystem) { return NoController.Code; }
		public short AddInt(int nDataId, short nIndex1, short nIndex2, int nValue, short nSubSystem) { return NoController.Code; }
		public short AddFloat(int nDataId, short nIndex1, short nIndex2, double dblValue, short nSubSystem) { return NoController.Code; }
		public short SetByString(int nDataId, short nIndex1, short nIndex2, short nIndex3, string strValue, short nSubSystem) { return NoController.Code; }
		public short AddByString(int nDataId, short nIndex1, short nIndex2, short nIndex3, string strValue, short nSubSystem) { return NoController.Code; }
		public short CalByString(int nDataId, short nIndex1, short nIndex2, short nIndex3, string strValue, short nSubSystem) { return NoController.Code; }

		public short GetErrorMessage(short nErrorCode, ref string strFunctionName, ref string strMessage, ref int intError, ref string strError, short nSubSystem)
		{
			strMessage = NoController.Message;
			strError = NoController.Message;
			intError = nErrorCode;
			return 0;
		}
	}
}
