/*
 * Converts the state word read from the Teldazo XML into a TeldazoState value, without regard to
 * case.
 */
using System;

namespace SelleTor
{
    /// <summary>
    /// Converts the state text from the feed into the internal Teldazo state.
    /// </summary>
    public static class TeldazoStateMethods
    {
        public static TeldazoState ToTeldazoState(this string toConvert)
        {
            // Upper-casing makes the match case-insensitive, so "run", "Run" and "RUN" all give
            // TeldazoState.Run.
            toConvert = toConvert.ToUpper();
            switch (toConvert)
            {
                case "RUN":
                    return TeldazoState.Run;
                case "WAIT":
                    return TeldazoState.Wait;
                case "STOP":
                    return TeldazoState.Stop;
                case "ERROR":
                    return TeldazoState.Error;
                case "MANUAL":
                    return TeldazoState.Manual;
                case "NA":
                    return TeldazoState.NotApplicable;
                // Unrecognised state text is not an error; it gives NotApplicable, the same result
                // as "NA".
                default:
                    return TeldazoState.NotApplicable;
            }
        }
    }
}
