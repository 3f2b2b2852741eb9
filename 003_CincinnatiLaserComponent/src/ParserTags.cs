/*
 * XPath expressions used on the parsed log XML: fault and fault-cleared elements with one exact
 * E-Stop text, and program start and stop elements.
 */
namespace CincinnatiLaserComponent
{
    public static class ParserTags
    {
        public static readonly string EmergencyStopStartedTag = @"//Fault[text()='[L:5006] E-Stop']";
        public static readonly string EmergencyStopEndedTag = @"//FaultCleared[text()='[L:5006] E-Stop']";
        public static readonly string CycleStartedTag = @"//ProgramStart";
        public static readonly string CycleEndedTag = @"//ProgramStop";
    }
}
