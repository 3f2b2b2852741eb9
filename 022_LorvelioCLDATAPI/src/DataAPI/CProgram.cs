namespace Lorvelio.CLDATAPI.DataAPI
{
    public class CProgram : CBase
    {
        #region " Initialization/Termination "

        /// <summary>
        /// Program subsystem wrapper, with code "026".
        /// </summary>
        public CProgram()
            : base("026", "CProgram")
        {
        }

        #endregion
    }
} // End of Lorvelio.CLDATAPI.DataAPI namespace
