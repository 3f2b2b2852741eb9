/*
 * An operating history class whose constructor sets m_nSubSystem to 1 for inherited calls that
 * pass it, and disposes itself if that step fails.
 */
namespace Lorvelio.CMDATAPI.DataAPI.MacMan
{
	public class COperatingHistory : CBase
	{
		public COperatingHistory() : base("013", "COperatingHistory")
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
