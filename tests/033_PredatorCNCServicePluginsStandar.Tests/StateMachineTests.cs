using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.Standard_Configurations.Templates;
using Predator.CNCService.Plugins.State_Machines;
using Xunit;

namespace PredatorCNCServicePluginsStandard.Tests
{
    public class StateMachineTests
    {
        [Fact]
        public void StatusChangeSendsEndOfOldStateThenStartOfNewAndNothingWhenUnchanged()
        {
            var status = new StatusStateMachine();
            status.StateStartResponses[MachineState.Alarm] = "alarm \\Value;";
            status.StateEndResponses[MachineState.Alarm] = "alarm over;";
            status.StateStartResponses[MachineState.Idle] = "idle;";

            Assert.Equal("alarm E12;", status.ChangeStateTo(MachineState.Alarm, new BasicAlarmInformation("E12", "", 12)));
            Assert.Equal(string.Empty, status.ChangeStateTo(MachineState.Status_Alarm));
            Assert.Equal("alarm over;idle;", status.ChangeStateTo(MachineState.Idle));
            Assert.Equal(string.Empty, status.ChangeStateTo(MachineState.Cycle));
            Assert.Equal(MachineState.Idle, status.PreviousState);
        }

        [Fact]
        public void DeviceConnectionStatesUseTheConfiguredTextsAndDisabledOnesSendNothing()
        {
            var config = new DeviceConfig();
            var connection = new ConnectionStatusConfig(ref config)
            {
                EnableErrorResponse = true, StartErrorResponse = "error;", EndErrorResponse = "error over;",
                EnableNoResponse = true, StartNoResponse = "no response;",
                EnableUnavailable = false, StartUnavailable = "unavailable;",
            };
            var tags = new TagConfig(ref config, new TagTemplate(), 0);
            var thresholds = new ThresholdTagConfig(ref config, new ThresholdTagTemplate(), 0);
            var device = new TagDeviceStateMachine(ref connection, ref tags, ref thresholds);

            Assert.Equal("error;", device.ChangeStateTo(MachineState.ErrorConnectingToDevice));
            Assert.Equal("error over;", device.ChangeStateTo(MachineState.Connected));
            Assert.Equal("no response;", device.ChangeStateTo(MachineState.Disconnected));
            Assert.Equal(string.Empty, device.ChangeStateTo(MachineState.Unavailable));
        }

        [Fact]
        public void TagSendsEachNewValueOrOnlyReachingAndLeavingItsValueToMatch()
        {
            var any = new TagStateMachine("is \\Value;", "was \\Value;", "", "empty;", ScaledValueSupportType.None);
            Assert.Equal("is A;", any.ChangeStateTo("A"));
            Assert.Equal(string.Empty, any.ChangeStateTo("A"));
            Assert.Equal("was A;is B;", any.ChangeStateTo("B"));
            Assert.Equal("was B;empty;", any.ChangeStateTo(""));

            var match = new TagStateMachine("on;", "off;", "RUN", "", ScaledValueSupportType.None);
            Assert.Equal(string.Empty, match.ChangeStateTo("IDLE"));
            Assert.Equal("on;", match.ChangeStateTo("RUN"));
            Assert.Equal("off;", match.ChangeStateTo("STOP"));

            any.Enabled = false;
            Assert.Equal(string.Empty, any.ChangeStateTo("C"));
        }

        [Fact]
        public void ThresholdSendsFirstValueThenOnlyMovesOfAtLeastDeltaPercent()
        {
            var threshold = new SpindleFeedStyleStateMachine("\\Value (\\Delta)", 10, 150, ScaledValueSupportType.None);
            Assert.Equal("100 (0)", threshold.ChangeStateTo(100));
            Assert.Equal(string.Empty, threshold.ChangeStateTo(109));
            Assert.Equal("90 (-10)", threshold.ChangeStateTo(90));
            Assert.Equal("150 (60)", threshold.ChangeStateTo(400));
        }
    }
}
