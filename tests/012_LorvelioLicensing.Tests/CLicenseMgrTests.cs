/*
 * Checks that CLicenseMgr reports a refused check-out as an ApplicationException whose
 * E01080010002 message names the feature, the version and the code -5. A blank feature name gets a
 * message of its own. CloseJob runs inside the using block that disposes the manager.
 */
using System;
using Lorvelio.Licensing;
using Xunit;

namespace Lorvelio.Licensing.Tests
{
    /// <summary>
    /// The licence client stand-in refuses every check-out; CLicenseMgr turns that into its own error.
    /// </summary>
    public class CLicenseMgrTests
    {
        [Fact]
        public void LicenceManagerRefusesEveryCheckOutAndBlankNames()
        {
            using (CLicenseMgr objManager = new CLicenseMgr())
            {
                ApplicationException ex = Assert.Throws<ApplicationException>(() => objManager.CheckOut("Lorvelio.MC.UserAlarm", "1.0", "UserAlarm", "/nonexistent/lorvelio.api.lic"));
                Assert.Equal("E01080010002 Failed to check out feature 'Lorvelio.MC.UserAlarm' version '1.0' - No such feature exists or no licence server answers (-5)", ex.Message);

                ex = Assert.Throws<ApplicationException>(() => objManager.CheckOut("", "1.0", "AllFeatures", ""));
                Assert.Equal("E01080010002 Failed to check out license - Feature name and version must not be blank", ex.Message);
                objManager.CloseJob();
            }
        }
    }
}
