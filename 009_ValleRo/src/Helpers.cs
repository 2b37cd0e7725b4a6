using System;
using System.Globalization;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace ValleRo
{
	/// <summary>
	/// Helpers shared by the data layer and the client.
	/// </summary>
	public static class Helpers
	{
		/// <summary>
		/// True when connected to an Oracle database. It is the same flag as AldeNex.ReadDb.IsOracle,
		/// so the readers and the SQL builders always agree.
		/// </summary>
		public static bool IsOracle
		{
			get { return AldeNex.ReadDb.IsOracle; }
			set { AldeNex.ReadDb.IsOracle = value; }
		}

		/// <summary>
		/// Doubles each apostrophe so the text can stand inside a quoted SQL string, for example
		/// "O'Neil" gives "O''Neil". Null gives null.
		/// </summary>
		public static string DuplicateApostrophe(string text)
		{
			return text == null ? null : text.Replace("'", "''");
		}

		/// <summary>
		/// The text as a quoted SQL string literal.
		/// </summary>
		public static string QuoteSQLText(string text)
		{
			return "'" + DuplicateApostrophe(text ?? "") + "'";
		}

		/// <summary>
		/// The time as an SQL date-time literal of the connected database.
		/// </summary>
		public static string SQLDateTime(DateTime time)
		{
			string text = time.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
			if (IsOracle)
				return "TO_DATE('" + text + "', 'YYYY-MM-DD HH24:MI:SS')";
			return "CONVERT(DATETIME, '" + text + "', 120)";
		}

		// Key material for the stored passwords (database and directory server passwords in the
		// settings files); they are kept as Base64 of the IV followed by the cipher text.
		private const string CryptPassPhrase = "ValleRo.Helpers stored settings password";
		private static readonly byte[] CryptSalt = Encoding.ASCII.GetBytes("ValleRo.Helpers");

		private static SymmetricAlgorithm CreateCrypt()
		{
			RijndaelManaged rijndael = new RijndaelManaged();
			using (Rfc2898DeriveBytes key = new Rfc2898DeriveBytes(CryptPassPhrase, CryptSalt, 1000))
			{
				rijndael.Key = key.GetBytes(32);
			}
			return rijndael;
		}

		/// <summary>
		/// Encrypts a password for a settings file. Null or empty stays empty.
		/// </summary>
		public static string EncryptRijndael(string plainText)
		{
			if (string.IsNullOrEmpty(plainText))
				return "";
			using (SymmetricAlgorithm crypt = CreateCrypt())
			{
				crypt.GenerateIV();
				using (MemoryStream ms = new MemoryStream())
				{
					ms.Write(crypt.IV, 0, crypt.IV.Length);
					using (CryptoStream cs = new CryptoStream(ms, crypt.CreateEncryptor(), CryptoStreamMode.Write))
					{
						byte[] data = Encoding.UTF8.GetBytes(plainText);
						cs.Write(data, 0, data.Length);
					}
					return Convert.ToBase64String(ms.ToArray());
				}
			}
		}

		/// <summary>
		/// Decrypts a password written by EncryptRijndael. Null or empty stays empty.
		/// </summary>
		public static string DecryptRijndael(string cipherText)
		{
			if (string.IsNullOrEmpty(cipherText))
				return "";
			byte[] data = Convert.FromBase64String(cipherText);
			using (SymmetricAlgorithm crypt = CreateCrypt())
			{
				byte[] iv = new byte[crypt.BlockSize / 8];
				Array.Copy(data, iv, iv.Length);
				crypt.IV = iv;
				using (ICryptoTransform decryptor = crypt.CreateDecryptor())
				{
					byte[] plain = decryptor.TransformFinalBlock(data, iv.Length, data.Length - iv.Length);
					return Encoding.UTF8.GetString(plain);
				}
			}
		}
	}
}
