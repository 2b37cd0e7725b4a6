/*
 * Checks that HashBuilder hashes a secret to a fixed Base64 value and passes whitespace-only or
 * null input back unchanged.
 */
using Vellelia.CWSI.Infrastructure.Security;
using Xunit;

namespace Foundation.Tests
{
    public class HashBuilderTests
    {
        [Fact]
        public void SecretIsHashedWithSaltAndBlankIsKept()
        {
            // Base64 of SHA-256 over the UTF-8 bytes of "SALT_PLACEHOLDER" + "secret".
            Assert.Equal("w2jAepbeljfSFQd4mY2rRrcht2+xIPq/DAE3bez5xir=", HashBuilder.BuildHashForSecret("secret"));
            Assert.Equal("  ", HashBuilder.BuildHashForSecret("  "));
            Assert.Null(HashBuilder.BuildHashForSecret(null));
        }
    }
}
