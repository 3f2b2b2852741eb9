/*
 * A coolant data class that only passes its identifiers "006" and "CCoolant" to CBase.
 */
namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CCoolant : CBase
	{
		public CCoolant() : base("006", "CCoolant")
		{
		}
	}
}
