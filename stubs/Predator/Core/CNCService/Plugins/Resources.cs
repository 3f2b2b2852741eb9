// Stand-in for the monitoring host's plug-in library texts (the host is not part of this repository).
namespace Predator.CNCService.Plugins
{
    public static class Resources
    {
        public static string GlobalVariableRequestErrorMessage
        {
            get { return "Global variable {0} request failed: {1}"; }
        }

        public static string SpindleSpeedRequestErrorMessage
        {
            get { return "Spindle speed request failed: {0}"; }
        }

        public static string FeedRateSpeedRequestErrorMessage
        {
            get { return "Feed rate request failed: {0}"; }
        }
    }
}
