using System;
using System.Linq;
using Lorvelio.CMDATAPI.Enumerations;
using Xunit;

namespace Lorvelio.CMDATAPI.Tests
{
    public class EnumerationTests
    {
        [Fact]
        public void EachToolKindHasItsOwnValue()
        {
            Assert.Equal(Enum.GetNames(typeof(ToolKindEnum)).Length, Enum.GetValues(typeof(ToolKindEnum)).Cast<int>().Distinct().Count());
            Assert.Equal("FlatEndMill", ((ToolKindEnum)30).ToString());
            Assert.Equal("HelicalTap", ToolKindEnum.HelicalTap.ToString());
        }
    }
}
