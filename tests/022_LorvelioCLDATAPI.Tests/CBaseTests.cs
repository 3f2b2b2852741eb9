using System;
using Lorvelio.CLDATAPI.DataAPI;
using TestSupport;
using Xunit;

namespace Lorvelio.CLDATAPI.Tests
{
    /// <summary>
    /// Every API class checks its dependency file (below LORVELIO_DRIVE_ROOT), the control type in
    /// HKCU\SOFTWARE\OAC\Thinc-API and then its licence, which the licence client stand-in refuses.
    /// </summary>
    public class CBaseTests
    {
        private static void Seed(object objControlType)
        {
            LorvelioDrives.Seed("Shareddll/LDATAPI.dll", objControlType, LorvelioDrives.OacKey);
        }

        [Fact]
        public void ConstructingAnApiClassEndsAtTheLicenceRefusal()
        {
            Seed("8");

            ApplicationException ex = Assert.Throws<ApplicationException>(() => new CMachine("Tests"));

            Assert.Equal("E01080010002 Failed to check out feature 'Lorvelio.CLDATAPI.All' version '0.0' - No such feature exists or no licence server answers (-5)", ex.Message);
        }

        [Fact]
        public void MissingControlTypeEndsBeforeTheLicence()
        {
            Seed(null);

            ApplicationException ex = Assert.Throws<ApplicationException>(() => new CProgram());

            Assert.Equal("E01000265000 Failed to detect control type - Cannot detect control type from HKEY_CURRENT_USER\\SOFTWARE\\OAC\\Thinc-API OSPCONTROL", ex.Message);
        }

        [Theory]
        [InlineData(1.23456, 3, 1.235)]
        [InlineData(-1.23456, 3, -1.235)]
        [InlineData(1.2344, 3, 1.234)]
        public void RoundToLargerRoundsHalvesAwayFromZero(double dblValue, int intPrecision, double dblExpected)
        {
            Assert.Equal(dblExpected, Probe.Round(dblValue, intPrecision), 10);
        }

        private class Probe : CSpec
        {
            public static double Round(double dblValue, int intPrecision)
            {
                return RoundToLarger(dblValue, intPrecision);
            }
        }
    }
}
