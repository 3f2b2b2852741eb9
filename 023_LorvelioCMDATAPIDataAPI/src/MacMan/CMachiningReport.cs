namespace Lorvelio.CMDATAPI.DataAPI.MacMan
{
	public class CMachiningReport : CBase
	{
		/// <summary>
		/// Sets subsystem 1 in CBase; if that fails, the object is disposed.
		/// </summary>
		public CMachiningReport() : base("010", "CMachiningReport")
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
