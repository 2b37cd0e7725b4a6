/*
 * Checks that with no protection key present, the shared key server gives evaluation options, and
 * that a session licence handler can be opened, renewed and disposed in that mode.
 */
using VeltaRia;
using Xunit;

namespace TalbedexLang.Tests
{
    [Collection("LangMan")]
    public class ProtectionKeyServerTests
    {
        [Fact]
        public void WithNoKeyPresentTheEvaluationOptionsApply()
        {
            ProtectionKeyServer.Key.ForceLicenseUpdate();
            TOptions options = ProtectionKeyServer.Key.GetOptions();

            Assert.True(options.NoLicenseKey);
            Assert.Equal(15, options.PositionCount);
            Assert.Equal(20, options.FunctionCount);
            Assert.True(options.ELVILIX);
            Assert.False(options.InfinitePositionsAndFunctions);
            // The first installed option names the same evaluation limits read above, 15 positions
            // and 20 functions.
            Assert.Equal("Evaluation (15 Positions, 20 Functions)", options.GetInstalledOptions()[0]);
            Assert.Equal("Evaluation", ProtectionKeyServer.Key.GetProtectionKeyInformation().GetLicenseInformation());
            Assert.Equal("09876", ProtectionKeyServer.Key.GetProtectionKeyInformation().MasterPassword);

            // A session in evaluation mode holds no licence, so opening and closing it ask nothing of the key.
            using (var session = new TSessionLicenseHandler(ProtectionKeyServer.Key))
                session.Renew();
        }
    }
}
