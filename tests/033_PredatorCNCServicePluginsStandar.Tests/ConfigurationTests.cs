using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.Standard_Configurations.Templates;
using Xunit;

namespace PredatorCNCServicePluginsStandard.Tests
{
    public class ConfigurationTests
    {
        [Fact]
        public void EntriesReadAndWriteKeysFormattedWithTheirIndex()
        {
            var config = new DeviceConfig();
            config["Query3"] = "SELECT 1";
            config["QueryEnable3"] = "True";
            var tags = new TagConfig(ref config, new TagTemplate { EnabledKeyTemplate = "QueryEnable{0}", TagKeyTemplate = "Query{0}", StartKeyTemplate = "Start{0}" }, 5);
            var thresholds = new ThresholdTagConfig(ref config, new ThresholdTagTemplate { ThresholdDeltaPercentKeyTemplate = "Delta{0}" }, 2);

            Assert.Equal("SELECT 1", tags[3].Tag);
            Assert.True(tags[3].Enabled);
            Assert.False(tags[2].Enabled);
            tags[4].Start = "s \\Value";
            thresholds[1].ThresholdDelta = 7;
            Assert.Equal("s \\Value", config["Start4"]);
            Assert.Equal("7", config["Delta1"]);
        }

        [Fact]
        public void PollSpeedIsInSecondsAndFallsBackToItsDefaultOutsideItsRange()
        {
            var config = new DeviceConfig();
            var poll = new PollSpeedConfig(ref config);
            Assert.Equal(30000u, poll.GetPollPreferenceInMilliseconds());
            poll.PollSpeed = 2;
            Assert.Equal("2", config["PollSpeed"]);
            Assert.Equal(2000u, poll.GetPollPreferenceInMilliseconds());
            config["PollSpeed"] = "0";
            Assert.Equal(30000u, poll.GetPollPreferenceInMilliseconds());
        }
    }
}
