/*
 * Calls the OPC wrapper's static functions directly, with POPCDRIVER_FILE pointing the driver at
 * opc-servers.txt. Connections are keyed by a numeric id: reads work on an id after Connect, an
 * unknown tag fails to join the group, and after Disconnect the id is no longer registered.
 */
using System;
using System.IO;
using OPCWrap;
using Xunit;

namespace OPCWrap.Tests
{
    public class OPCFunctionsTests
    {
        public OPCFunctionsTests()
        {
            Environment.SetEnvironmentVariable("POPCDRIVER_FILE", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "opc-servers.txt"));
        }

        [Fact]
        public void ConnectsToANamedServerAndReadsATag()
        {
            Assert.Equal(ConnectResult.ConnectedOnLastAttempt, OPCFunctions.Connect(1, "Test.OPCServer.1"));
            string value = null;
            Assert.Equal(ReadTagResult.OK, OPCFunctions.ReadTag(1, "Spindle.Speed", ref value));
            Assert.Equal("1200.5", value);
            Assert.Equal(ReadTagResult.CannotAddItemToGroup, OPCFunctions.ReadTag(1, "No.Such.Tag", ref value));
            Assert.Equal(DisconnectResult.OK, OPCFunctions.Disconnect(1));
            Assert.Equal(ReadTagResult.MachineNotRegistered, OPCFunctions.ReadTag(1, "Spindle.Speed", ref value));
        }

        [Fact]
        public void AValueLongerThanTheFirstBufferIsReadWithTheLargerOne()
        {
            // Id 3 keeps this connection apart from id 1, which the other test connects and
            // disconnects.
            OPCFunctions.Connect(3, "Test.OPCServer.1");
            string value = null;
            Assert.Equal(ReadTagResult.OK, OPCFunctions.ReadTag(3, "Program.Text", ref value));
            // All 659 characters must come back, even though the value is longer than the first
            // read buffer.
            Assert.Equal(659, value.Length);
        }
    }
}
