// Stand-in for Liphsoft.Crypto.Argon2 (shipped in Vellelia.Argon2.Net.dll), which can't be had.
// Only the members GallaVik.Crypto calls; the hashing itself is done by the NuGet package
// Konscious.Security.Cryptography.Argon2. The file is not signed, so GallaVik.Crypto.IsSignedByVellelia
// refuses it.
using System;
using Konscious.Security.Cryptography;

namespace Liphsoft.Crypto.Argon2
{
	/// <summary>
	/// The Argon2 variant: data-dependent addressing is Argon2d.
	/// </summary>
	public enum Argon2Type
	{
		DataDependentAddressing
	}

	public class PasswordHasher
	{
		private readonly uint memory;
		private readonly uint iterations;
		private readonly uint hashLength;

		/// <param name="memory">Memory cost in KiB.</param>
		/// <param name="saltLength">Byte length of the salts the caller hands in (they are used as given).</param>
		/// <param name="iterations">Number of passes over the memory.</param>
		/// <param name="type">Argon2 variant; data-dependent addressing (Argon2d) is the only one.</param>
		/// <param name="hashLength">Byte length of the produced hash.</param>
		public PasswordHasher(uint memory, uint saltLength, uint iterations, Argon2Type type, uint hashLength)
		{
			this.memory = memory;
			this.iterations = iterations;
			this.hashLength = hashLength;
		}

		/// <summary>
		/// Raw Argon2 hash of the password with the salt, the secret (key) and the associated data.
		/// </summary>
		public byte[] VelleliaHash(byte[] password, byte[] salt, byte[] secret, byte[] associatedData)
		{
			using (var argon2 = new Argon2d(password))
			{
				argon2.Salt = salt;
				argon2.KnownSecret = secret;
				argon2.AssociatedData = associatedData;
				argon2.DegreeOfParallelism = 1;
				argon2.Iterations = (int)iterations;
				argon2.MemorySize = (int)memory;
				return argon2.GetBytes((int)hashLength);
			}
		}
	}
}
