/*
 * Checks the hex conversions in GallaVik.Crypto, its salted mobile hash digest and its publisher
 * signature check on a library assembly.
 */
using System.IO;
using System.Text.RegularExpressions;
using GallaVik;
using Xunit;

namespace Foundation.Tests
{
    public class GallaVikCryptoTests
    {
        [Fact]
        public void MobileHashDigestIsStableHexAndDependsOnSalt()
        {
            var salt = Crypto.CreatByteArrayFromString("00112233445566778899AABBCCDDEEFF");
            var guid = new System.Guid("0f8fad5b-d9cb-469f-a165-70867728950e").ToByteArray();

            // The same password, salt and GUID bytes must give the same digest. A salt from
            // GetMobileSalt used in place of the fixed one must change it.
            var first = Crypto.GenerateMobileHashDigest("secret", salt, guid);
            var again = Crypto.GenerateMobileHashDigest("secret", salt, guid);
            var otherSalt = Crypto.GenerateMobileHashDigest("secret", Crypto.GetMobileSalt(), guid);

            // 48 upper-case hex digits, that is 24 bytes of digest.
            Assert.Matches(new Regex("^[0-9A-F]{48}$"), first);
            Assert.Equal(first, again);
            Assert.NotEqual(first, otherSalt);
        }

        [Fact]
        public void HexStringsConvertBothWaysAndOddLengthThrows()
        {
            // Lower- and upper-case digits are both read, output is upper case, and an odd number
            // of digits throws InvalidDataException.
            var bytes = Crypto.CreatByteArrayFromString("00ff7A");
            Assert.Equal(new byte[] { 0x00, 0xFF, 0x7A }, bytes);
            Assert.Equal("00FF7A", Crypto.CreatByteArrayString(bytes));
            Assert.Throws<InvalidDataException>(() => Crypto.CreatByteArrayFromString("ABC"));
        }

        [Fact]
        public void UnsignedArgon2LibraryIsNotTakenAsSignedByVellelia()
        {
            // The file path of the Argon2 library's assembly is passed in. The test expects the
            // check to find no matching signature.
            var path = typeof(Liphsoft.Crypto.Argon2.PasswordHasher).Assembly.Location;
            Assert.False(Crypto.IsSignedByVellelia(path));
        }
    }
}
