/*
 * Reads the active program's name, file name, default program folder, current block number and
 * executing block text for this instance's subsystem. Each getter passes one fixed data id to
 * m_objApi through the inherited ReadData helper. The string getters turn a null result into an
 * empty string, so callers never receive null.
 */
namespace Lorvelio.CLDATAPI.DataAPI
{
    public class CProgram : CBase
    {
        #region " Initialization/Termination "

        public CProgram()
            : base("026", "CProgram")
        {
        }

        #endregion

        public string GetActiveProgramName()
        {
            return ReadData<string>("GetActiveProgramName", "() - ", (ref string s) => m_objApi.GetByString(5001, 0, 0, 0, ref s, m_nSubSystem)) ?? "";
        }

        public string GetActiveProgramFileName()
        {
            return ReadData<string>("GetActiveProgramFileName", "() - ", (ref string s) => m_objApi.GetByString(5004, 0, 0, 0, ref s, m_nSubSystem)) ?? "";
        }

        /// <summary>
        /// The folder where the controller keeps part programs.
        /// </summary>
        public string GetDefaultProgramPath()
        {
            return ReadData<string>("GetDefaultProgramPath", "() - ", (ref string s) => m_objApi.GetByString(5020, 0, 0, 0, ref s, m_nSubSystem)) ?? "";
        }

        public int GetCurrentBlockNumber()
        {
            // An int read has no null to replace, so the value from ReadData is returned
            // unchanged.
            return ReadData<int>("GetCurrentBlockNumber", "() - ", (ref int n) => m_objApi.GetInt(3052, 0, 0, ref n, m_nSubSystem));
        }

        /// <summary>
        /// Text of the block being executed.
        /// </summary>
        public string GetExecuteBlock()
        {
            return ReadData<string>("GetExecuteBlock", "() - ", (ref string s) => m_objApi.GetByString(5010, 0, 0, 0, ref s, m_nSubSystem)) ?? "";
        }
    }
} // End of Lorvelio.CLDATAPI.DataAPI namespace
