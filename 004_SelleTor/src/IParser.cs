/*
 * Declares the contract for reading machine status fields from text: a caller loads the text with
 * LoadDocument, may check a field with its Has method before reading it as a string, and releases
 * the text with UnLoad.
 */
namespace SelleTor
{
    public interface IParser
    {
        bool Loaded { get; }
        bool LoadDocument(string documentText);
        bool HasProgramName();
        bool HasToolID();
        bool HasAlarmMessage();
        bool HasAlarmNumber();
        bool HasTeldazoState();
        bool HasSpindleSpeed();
        bool HasSpindleLoad();
        bool HasFeedRate();
        bool HasSpindleOverride();
        bool HasFeedRateOverride();
        bool HasRapidOverride();
        string ProgramName();
        string ToolID();
        string AlarmMessage();
        string AlarmNumber();
        string MachineInformation();
        string TeldazoState();
        string SpindleSpeed();
        string SpindleOverride();
        string SpindleLoad();
        string FeedRate();
        string FeedRateOverride();
        string RapidOverride();
        void UnLoad();
    }
}
