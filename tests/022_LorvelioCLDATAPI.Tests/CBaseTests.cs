using System;
using System.IO;
using Lorvelio.CLDATAPI.DataAPI;
using Microsoft.Win32;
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
            string strRoot = Path.Combine(Path.GetTempPath(), "lorvelio-drives-" + Guid.NewGuid().ToString("N"));
            string strDll = Path.Combine(strRoot, "C/OSP-P/Shareddll/LDATAPI.dll");
            Directory.CreateDirectory(Path.GetDirectoryName(strDll));
            // Any file with a version resource of 1.0.2.0 or above will do.
            File.Copy(typeof(object).Assembly.Location, strDll);
            Environment.SetEnvironmentVariable("LORVELIO_DRIVE_ROOT", strRoot);

            using (RegistryKey objKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\\OAC\\Thinc-API"))
            {
                if (objControlType == null)
                {
                    objKey.DeleteValue("OSPCONTROL", false);
                }
                else
                {
                    objKey.SetValue("OSPCONTROL", objControlType);
                }
                objKey.SetValue("MICRON", "False");
            }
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
        [InlineData(1 / 25.4, 5, 0.03937)]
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
