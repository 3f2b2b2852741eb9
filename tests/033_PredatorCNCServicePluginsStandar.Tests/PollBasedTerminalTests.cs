using System;
using System.Collections.Generic;
using System.Threading;
using Predator.CNCService.Plugins;
using Predator.CNCService.Plugins.Standard_Configurations;
using Predator.CNCService.Plugins.Standard_Terminals;
using Xunit;

namespace PredatorCNCServicePluginsStandard.Tests
{
    public class PollBasedTerminalTests
    {
        /// <summary>Counts polls; the second poll throws; sends "poll n" and a blank line (040 sends one per unchanged value) each poll.</summary>
        private class CountingTerminal : PollBasedTerminal
        {
            public int Polls;
            protected override bool isProtocolResponding() { return true; }
            protected override bool ProtocolLoadSettings(DeviceConfig config) { PollTimeoutInMilliSeconds = 20; return true; }
            protected override bool ProtocolConnect() { StartPolling(); return true; }
            protected override bool ProtocolDisconnect() { StopPolling(); return true; }
            protected override void ProtocolPoll()
            {
                int poll = Interlocked.Increment(ref Polls);
                if (poll == 2) throw new InvalidOperationException("boom");
                OnMessageReceived("poll {0}", poll);
                OnMessageReceived(" \r\n");
            }
        }

        [Fact]
        public void PollsUntilDisconnectAndLogsAFailedPollWithoutStopping()
        {
            var terminal = new CountingTerminal();
            var messages = new List<string>();
            var errors = new List<string>();
            terminal.MessageReceived += (s, e) => { lock (messages) messages.Add(e.Message); };
            terminal.LogError += (s, e) => errors.Add(e.Message);

            var config = new DeviceConfig();
            Assert.Equal(2000u, new PollSpeedConfig(ref config) { PollSpeed = 2 }.GetPollPreferenceInMilliseconds());
            terminal.LoadSettings(config);
            terminal.Connect();
            SpinWait.SpinUntil(() => terminal.Polls >= 4, 5000);
            terminal.Disconnect();
            int pollsAtStop = terminal.Polls;
            Thread.Sleep(100);

            Assert.Equal(pollsAtStop, terminal.Polls);
            Assert.Contains("poll 1", messages);
            Assert.Contains("poll 3", messages);
            Assert.DoesNotContain(messages, m => m.Trim().Length == 0);
            Assert.Single(errors);
            Assert.Contains("boom", errors[0]);
        }
    }
}
