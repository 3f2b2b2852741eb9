/*
 * Enumerates machine states, with NotApplicable for when none applies.
 */
namespace SelleTor
{
    public enum TeldazoState
    {
        Run,
        Wait,
        Stop,
        Error,
        Manual,
        NotApplicable
    }
}
