namespace Lorvelio.CLDATAPI.DataAPI
{
    public partial class CMSpindle : CBase
    {
        #region " Initialization/Termination "

        /// <summary>
        /// Spindle subsystem wrapper with code "021". It is partial, and the P200 helper is defined
        /// elsewhere in the class.
        /// </summary>
        public CMSpindle()
            : base("021", "CMSpindle")
        {
        }

        #endregion

        /// <summary>
        /// Will return the number of the tool currently in the H1 turret
        /// </summary>
        public int GetCurrentToolInH1Turret()
        {
            // Forwards directly to the helper, with no locking or logging here.
            return GetCurrentToolInH1Turret_P200();
        }
    }
}
