/*
 * Checks that the licence feature is reported disabled and that the port-lock check answers -1 for
 * feature 1.
 */
using PcdWeldetro_BasicClassLibrary;
using Xunit;

namespace Licensing.Tests
{
    public class LicenceCheckTests
    {
        [Fact]
        public void CheckLMSFeature_IsRefusedByTheLicenceClient()
        {
            // Starting at true shows that the call overwrites the ref flag.
            bool isFeatureEnabled = true;
            LMSChecker.CheckLMSFeature(ref isFeatureEnabled);
            Assert.False(isFeatureEnabled);
        }

        [Fact]
        public void PortLockCheck_AnswersMinusOneWithoutTheDongleLibrary()
        {
            Assert.Equal(-1, PortLockChecker.CheckFeature(1));
        }
    }
}
