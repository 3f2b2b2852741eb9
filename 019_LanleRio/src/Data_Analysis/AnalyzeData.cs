namespace LanleRio.Data_Analysis
{
    /// <summary>
    /// The analysis of a finished test. MainForm holds one in its analyzeData field; the fitting and smoothing it
    /// applies are MainForm's own methods, so no member is called here.
    /// </summary>
    public class AnalyzeData
    {
    }
}
