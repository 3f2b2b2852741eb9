namespace Lorvelio.CMDATAPI.DataAPI.MacMan
{
	public class COperatingHistory : CBase
	{
		/// <summary>
		/// Sets subsystem 1; if construction fails, the object is disposed.
		/// </summary>
		public COperatingHistory() : base("013", "COperatingHistory")
		{
			bool flag = false;
			checked
			{
				try
				{
					this.m_nSubSystem = 1;
					flag = true;
				}
				finally
				{
					if (!flag)
					{
						base.Dispose(true);
					}
				}
			}
		}
	}
}
