/*
 * Keeps magazine and tool number limit fields for a tool changer, and a guard that raises an
 * argument error for any tool number of zero or below.
 */
using System.Runtime.CompilerServices;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CATC : CBase
	{
		private bool m_blnMultiMagazine;

		private bool m_blnFixedAddress;

		private int m_intMaxToolNumber;

		private int m_intMaxToolPotNumber;

		private int m_intMaxToolGroupNumber;

		private void CheckConversionToolNumber(int intToolNo, string strSource)
		{
			if (intToolNo <= 0)
			{
				string strErrorMessage = string.Format("Invalid tool number - {0}", intToolNo.ToString());
				this.ThrowAE(strSource, strErrorMessage);
			}
		}
	}
}
