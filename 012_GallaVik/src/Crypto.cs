using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using Liphsoft.Crypto.Argon2;

namespace GallaVik
{
	public class Crypto
	{
		public static readonly byte[] MobilePasswordAdditionalData = { 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00 };
		/// <summary>
		/// Byte length of a generated mobile password hash
		/// </summary>
		public const int MobilePasswordLength = 24;
		/// <summary>
		/// Byte length of the salt used for generating a mobile password
		/// </summary>
		public const int MobilePasswordSaltLength = 16;

		/// <summary>
		/// Hashes a source string with Argon2, producing <see cref="MobilePasswordLength"/> bytes
		/// formatted as hex text
		/// </summary>
		/// <param name="source">The text to be hashed</param>
		/// <param name="salt">The salt to hash with</param>
		/// <param name="guid">The identifier mixed into the hash</param>
		/// <returns>An upper case hex string of the hashed bytes</returns>
		public static string GenerateMobileHashDigest(string source, byte[] salt, byte[] guid)
		{
			var sourceBytes = (new UTF8Encoding()).GetBytes(source);
			byte[] hashedBytes;
			var hasher = new PasswordHasher(18u, (uint)MobilePasswordSaltLength, 1u, Argon2Type.DataDependentAddressing, (uint)MobilePasswordLength);
			try
			{
				hashedBytes = hasher.VelleliaHash(sourceBytes, salt, guid, MobilePasswordAdditionalData);
			}
			catch (Exception)
			{
				throw;
			}
			return CreatByteArrayString(hashedBytes);
		}

		/// <summary>
		/// Generates our salt bytes for producing a secure password
		/// </summary>
		/// <returns>A <see cref="MobilePasswordSaltLength"/> sized byte array of random data</returns>
		public static byte[] GetMobileSalt()
		{
			var salt = new byte[MobilePasswordSaltLength];
			using (var rand = new RNGCryptoServiceProvider())
			{
				rand.GetBytes(salt);
			}
			return salt;
		}

		/// <summary>
		/// Converts a given byte array to hex formatted text
		/// </summary>
		/// <param name="array">The byte array to convert to hex</param>
		/// <returns>An all caps string of hex representing the input array</returns>
		public static string CreatByteArrayString(byte[] array)
		{
			return BitConverter.ToString(array).Replace("-", "");
		}

		/// <summary>
		/// Converts a string of hexidecimal characters to a byte array
		/// </summary>
		/// <param name="hexBytes">The string to be parsed into an array</param>
		/// <returns>The plain array of bytes made from the contents of the source string</returns>
		public static byte[] CreatByteArrayFromString(string hexBytes)
		{
			if (hexBytes.Length % 2 != 0)
			{
				throw new InvalidDataException("The source string cannot have an odd number of digits");
			}

			var array = new byte[hexBytes.Length / 2];
			for (int i = 0; i < array.Length; i++)
			{
				var index = i * 2;
				var byteString = hexBytes.Substring(index, 2);
				array[i] = byte.Parse(byteString, NumberStyles.HexNumber, CultureInfo.InvariantCulture);
			}
			return array;
		}

		public static bool IsSignedByVellelia(string filePath)
		{
			AssemblyName.GetAssemblyName(filePath);
			X509Certificate2 signing;
			try
			{
				signing = new X509Certificate2(X509Certificate.CreateFromSignedFile(filePath));
			}
			catch (CryptographicException)
			{
				return false;
			}
			using (signing)
			using (var chain = new X509Chain())
			{
				chain.ChainPolicy.VerificationFlags = X509VerificationFlags.IgnoreNotTimeValid
					| X509VerificationFlags.IgnoreEndRevocationUnknown
					| X509VerificationFlags.IgnoreCertificateAuthorityRevocationUnknown
					| X509VerificationFlags.IgnoreRootRevocationUnknown;
				return chain.Build(signing) && signing.Subject.Contains("Vellelia Oy Ab");
			}
		}
	}
}
