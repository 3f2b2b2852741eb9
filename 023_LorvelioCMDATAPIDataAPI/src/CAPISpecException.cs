using System;

namespace Lorvelio.CMDATAPI.DataAPI
{
    /// <summary>
    /// Raised when the controller lacks the specification a call needs.
    /// </summary>
    public class CAPISpecException : ApplicationException
    {
        public CAPISpecException(string strMessage) : base(strMessage)
        {
        }
    }
}
