/*
 * An optional parameter data class that only passes "026" and "COptionalParameter" to CBase.
 */
using System.Runtime.CompilerServices;
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class COptionalParameter : CBase
	{
		public COptionalParameter() : base("026", "COptionalParameter")
		{
		}
	}
}
