namespace Predator.CNCService.Plugins.Standard_Configurations.Templates
{
    /// <summary>Key names of a tag entry; {0} takes the entry's index, so index 3 reads "Query3" from "Query{0}".</summary>
    public class TagTemplate
    {
        public string EnabledKeyTemplate = "TagEnable{0}";
        public string TagKeyTemplate = "Tag{0}";
        public string ValueKeyTemplate = "TagValue{0}";
        public string EmptyValueKeyTemplate = "TagEmptyValue{0}";
        public string StartKeyTemplate = "TagStart{0}";
        public string EndKeyTemplate = "TagEnd{0}";
    }

    /// <summary>Key names of a threshold tag entry; {0} takes the entry's index.</summary>
    public class ThresholdTagTemplate
    {
        public string ThresholdEnableKeyTemplate = "ThresholdTagEnable{0}";
        public string ThresholdTagKeyTemplate = "ThresholdTag{0}";
        public string ThresholdOutputKeyTemplate = "ThresholdOutput{0}";
        public string ThresholdDeltaPercentKeyTemplate = "ThresholdDeltaPercent{0}";
    }
}
