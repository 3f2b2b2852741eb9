using System;
using Lorvelio.CMDATAPI.DataAPI;
using TestSupport;
using Xunit;

namespace Lorvelio.CMDATAPI.Tests
{
    /// <summary>
    /// Every API class checks its dependency file (below LORVELIO_DRIVE_ROOT), the control type in
    /// HKCU\SOFTWARE\VELNENEX\Thinc-API and then its licence, which the licence client stand-in refuses.
    /// </summary>
    public class CBaseConstructionTests
    {
        private const string RefusalMessage = "E01080010002 Failed to check out feature 'Lorvelio.CMDATAPI.All' version '0.0' - No such feature exists or no licence server answers (-5)";

        private static void Seed(bool blnDependencyFile, object objControlType)
        {
            LorvelioDrives.Seed(blnDependencyFile ? "Shareddll/MDATAPI.dll" : "", objControlType, LorvelioDrives.VelnenexKey);
        }

        [Fact]
        public void ConstructingAnApiClassEndsAtTheLicenceRefusal()
        {
            Seed(true, "32");

            ApplicationException ex = Assert.Throws<ApplicationException>(() => new CMachine("Tests"));

            Assert.Equal(RefusalMessage, ex.Message);
            Assert.Equal(RefusalMessage, Assert.Throws<ApplicationException>(() => new CVariables()).Message);
        }

        [Fact]
        public void MissingDependencyFileEndsBeforeTheLicence()
        {
            Seed(false, "32");

            Exception ex = Assert.Throws<Exception>(() => new CProgram());

            Assert.StartsWith("E01020175000 Exception occurs in CProgram:New(strClassId 017, strClassName CProgram, strLoggingName ) -  - Exception occurs in CBase::ValidateDependency() - ", ex.Message);
            Assert.Contains("MDATAPI.dll", ex.Message);
        }

        [Fact]
        public void UnknownControlTypeEndsBeforeTheLicence()
        {
            Seed(true, "3");

            Exception ex = Assert.Throws<Exception>(() => new CSpindle());

            Assert.Equal("E01020195000 Exception occurs in CSpindle:New(strClassId 019, strClassName CSpindle, strLoggingName ) -  - Cannot detect control type 3", ex.Message);
        }
    }
}
