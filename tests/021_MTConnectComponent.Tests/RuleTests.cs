using System;
using System.IO;
using System.Linq;
using Xunit;

namespace MTConnectComponent.Tests
{
    public class RuleTests
    {
        [Theory]
        [InlineData("1.1", typeof(Versions.Version1_1.Protocol))]
        [InlineData("1.2", typeof(Versions.Version1_2.Protocol))]
        [InlineData("1.3", typeof(Versions.Version1_3.Protocol))]
        [InlineData("1.4", typeof(Versions.Version1_4.Protocol))]
        [InlineData("1.3.0", typeof(Versions.Version1_4.Protocol))]
        public void EachVersionHasItsProtocolAndAnyOtherGets14(string version, Type protocol)
        {
            Assert.IsType(protocol, ProtocolVersionSelector.SelectProtocolByVersion(version));
        }

        [Theory]
        [InlineData("localhost:5000", "http://localhost:5000/")]
        [InlineData("http://agent:5000/VMC", "http://agent:5000/VMC")]
        [InlineData("/var/agent/probe.xml", "file:///var/agent/probe.xml")]
        [InlineData(" ", null)]
        [InlineData("http://bad host", null)]
        public void AddressesAreSanitized(string address, string expected)
        {
            Assert.Equal(expected, AddressValidation.SanitizeAddress(address));
        }

        [Fact]
        public void DeviceListGivesEachDeviceItsAddress()
        {
            string probe = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "agent", "1.3", "probe.xml"));
            Assert.Equal(new[] { "VMC http://agent:5000/VMC", "Lathe http://agent:5000/Lathe" },
                         MachineDescriptorParser.Parse("http://agent:5000/", probe).Select(d => d.Name + " " + d.Address));
            Assert.Equal("http://agent:5000/VMC", MachineDescriptorParser.Parse("http://agent:5000/VMC/", probe)[0].Address);
            Assert.Empty(MachineDescriptorParser.Parse("http://agent:5000/", "<html>not an agent"));
        }
    }
}
