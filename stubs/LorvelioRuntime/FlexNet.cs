// Stand-in for the Lorvelio.FlexNet constants library (outside code): the constants the lathe data API
// (022) names. The values are this stand-in's own.
namespace Lorvelio.FlexNet
{
	public static class Constants
	{
		public const string ERR_MULTI_POINT_TOOL_BASED = "Multi-point tool base specification is not supported on this control";

		public const int MIN_TOOL_NO = 1;
		public const int MAX_TOOL_NO = 99;
		public const int MIN_TOOL_NO_SUB = 1;
		public const int MAX_TOOL_NO_SUB = 99;

		public const int CTL_SPEC_SYS = 1;
		public const int BENCHMARK_SPEC = 2;
		public const int MAC_MAN_OPT = 1;
		public const int ORDINARY_WORK_OFFSET = 2;
		public const int MAX_ZERO_OFFSET_IDX = 3;
		public const int MAX_ZERO_OFFSET_VALUE1 = 20;
		public const int MAX_ZERO_OFFSET_VALUE2 = 50;
		public const int MAX_ZERO_OFFSET_VALUE3 = 100;
	}
}
