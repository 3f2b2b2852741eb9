namespace Lorvelio.CLDATAPI.DataAPI
{
    public partial class CMSpindle
    {
        /// <summary>
        /// Number of the tool in the H1 turret, as the P200 control reports it.
        /// </summary>
        private int GetCurrentToolInH1Turret_P200()
        {
            return ReadData<int>("GetCurrentToolInH1Turret", "() - ", (ref int n) => m_objApi.GetInt(3011, 0, 0, ref n, m_nSubSystem));
        }
    }
}
