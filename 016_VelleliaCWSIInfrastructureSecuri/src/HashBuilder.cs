/*
 * Hashes a secret by prepending a fixed salt, taking SHA-256 of the UTF-8 bytes and returning the
 * digest as Base64.
 */
using System;
using System.Security.Cryptography;
using System.Text;

namespace Vellelia.CWSI.Infrastructure.Security
{
    public static class HashBuilder
    {
        private const String Salt = "SALT_PLACEHOLDER";

        public static String BuildHashForSecret(String secret)
        {
            // Null, empty or whitespace-only input is returned unchanged instead of hashed.
            if (String.IsNullOrWhiteSpace(secret))
            {
                return secret;
            }
            
            using (SHA256 sha256Hash = SHA256.Create())
            {
                // The 32-byte digest always encodes to 44 Base64 characters.
                return Convert.ToBase64String(sha256Hash.ComputeHash(Encoding.UTF8.GetBytes(Salt + secret)));
            }
        }
    }
}
