/*
 * A machining report class whose constructor sets m_nSubSystem to 1, so inherited calls that pass
 * that field use subsystem 1.
 */
namespace Lorvelio.CMDATAPI.DataAPI.MacMan
{
	public class CMachiningReport : CBase
	{
		public CMachiningReport() : base("010", "CMachiningReport")
		{
			bool blnSucceeded = false;
			checked
			{
				try
				{
					this.m_nSubSystem = 1;
					blnSucceeded = true;
				}
				finally
				{
					if (!blnSucceeded)
					{
						base.Dispose(true);
					}
				}
			}
		}
	}
}
