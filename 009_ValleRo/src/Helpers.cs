using System;
using System.Data;
using System.Globalization;
using System.IO;
using System.Security.Cryptography;
using System.Text;
using System.Text.RegularExpressions;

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
	
		/// <summary>
		/// Kinds of serial numbers that checkIfDisabledSerial looks up.
		/// </summary>
		public enum SerialType
		{
			SAM,
			Calibrator,
			ELVILIXAllowed
		}

		/// <summary>
		/// Products of a serial number when the model is not known.
		/// </summary>
		public enum ProductType
		{
			Unknown
		}

		/// <summary>
		/// Stability codes of a reading (Variable.Stability): Green and Blue are stable (-1 and 0,
		/// as the entry views test), Yellow (-2) marks a value the user entered with "~".
		/// </summary>
		public enum StabilityColors
		{
			Yellow = -2,
			Green = -1,
			Blue = 0
		}

		/// <summary>
		/// Name of the list of disabled (blacklisted) serial numbers in the program folder: one
		/// "type;model;serial" a line, where a model of * stands for any model.
		/// </summary>
		public const string DisabledSerialsFileName = "DisabledSerials.txt";

		/// <summary>
		/// True when the serial number of the given type and model is on the list of disabled
		/// serial numbers.
		/// </summary>
		public static bool checkIfDisabledSerial(string serialType, string model, string serialNumber)
		{
			string path = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, DisabledSerialsFileName);
			if (!File.Exists(path))
				return false;
			foreach (string line in File.ReadAllLines(path))
			{
				string[] parts = line.Split(';');
				if (parts.Length < 3)
					continue;
				if (string.Equals(parts[0].Trim(), serialType, StringComparison.OrdinalIgnoreCase)
					&& (parts[1].Trim() == "*" || string.Equals(parts[1].Trim(), model, StringComparison.OrdinalIgnoreCase))
					&& string.Equals(parts[2].Trim(), (serialNumber ?? "").Trim(), StringComparison.OrdinalIgnoreCase))
					return true;
			}
			return false;
		}

		/// <summary>
		/// The path of the help file in the program folder.
		/// </summary>
		public static string GenerateHelpFilePath(string startupPath)
		{
			return Path.Combine(startupPath, "ELVILIX.chm");
		}

		/// <summary>
		/// The path of the document that describes the calculations.
		/// </summary>
		public static string GenerateCalculationsFilePath(string startupPath)
		{
			return Path.Combine(startupPath, "Calculations.pdf");
		}

		/// <summary>
		/// The path of the document that lists the report variables.
		/// </summary>
		public static string GenerateReportVariablesFilePath(string startupPath)
		{
			return Path.Combine(startupPath, "ReportVariables.pdf");
		}

		/// <summary>
		/// The digest stored for a password: SHA-256 of its UTF-8 bytes as upper-case hex. The same
		/// text always gives the same digest, so logins compare digests only.
		/// </summary>
		public static string GenerateHashDigest(string text)
		{
			using (SHA256 sha = SHA256.Create())
			{
				byte[] hash = sha.ComputeHash(Encoding.UTF8.GetBytes(text ?? ""));
				StringBuilder hex = new StringBuilder(hash.Length * 2);
				foreach (byte b in hash)
					hex.Append(b.ToString("X2", CultureInfo.InvariantCulture));
				return hex.ToString();
			}
		}

		/// <summary>
		/// The text with only its letters, digits and underscores, for example "My Layout (2)"
		/// gives "MyLayout2"; used to build text keys from names.
		/// </summary>
		public static string RemoveSpecialCharacters(string text)
		{
			if (text == null)
				return null;
			StringBuilder result = new StringBuilder(text.Length);
			foreach (char c in text)
			{
				if (char.IsLetterOrDigit(c) || c == '_')
					result.Append(c);
			}
			return result.ToString();
		}

		/// <summary>
		/// Compares two texts ignoring carriage returns and line feeds.
		/// </summary>
		public static bool CompareStringsIgnoringLineFeedCharacters(string first, string second)
		{
			string a = (first ?? "").Replace("\r", "").Replace("\n", "");
			string b = (second ?? "").Replace("\r", "").Replace("\n", "");
			return a == b;
		}

		private const string MobileSpecialCharacters = "!#$%&()*+,-./:;<=>?@[]^_{|}~";

		/// <summary>
		/// The special characters a password for the mobile devices may hold besides letters and
		/// digits.
		/// </summary>
		public static string GetSpecialCharactersString()
		{
			return MobileSpecialCharacters;
		}

		/// <summary>
		/// True when the text holds only ASCII letters, digits and the special characters of
		/// GetSpecialCharactersString, so the mobile devices can take it.
		/// </summary>
		public static bool IsTextMobileCompatiable(string text)
		{
			foreach (char c in text ?? "")
			{
				bool letterOrDigit = (c >= 'a' && c <= 'z') || (c >= 'A' && c <= 'Z') || (c >= '0' && c <= '9');
				if (!letterOrDigit && MobileSpecialCharacters.IndexOf(c) < 0)
					return false;
			}
			return true;
		}

		private static readonly Regex SQLInjectionPattern = new Regex(
			@";|--|/\*|\b(INSERT|UPDATE|DELETE|DROP|ALTER|CREATE|TRUNCATE|EXEC|EXECUTE|GRANT|REVOKE|MERGE|CALL)\b",
			RegexOptions.IgnoreCase | RegexOptions.CultureInvariant);

		/// <summary>
		/// True when a query typed by the user holds more than one statement, a comment, or a
		/// statement that changes data or rights, so it is not run.
		/// </summary>
		public static bool IsSQLInjection(string sql)
		{
			return sql != null && SQLInjectionPattern.IsMatch(sql);
		}

		/// <summary>
		/// The largest code in the table, which is the code of the row added last on this
		/// connection and transaction.
		/// </summary>
		public static int GetCodeForLastAddedRecord(string table, string codeField, IDbConnection connection, IDbTransaction transaction)
		{
			using (IDbCommand command = connection.CreateCommand())
			{
				command.Transaction = transaction;
				command.CommandText = "SELECT MAX(" + codeField + ") FROM " + table;
				object code = command.ExecuteScalar();
				return code == null || code is DBNull ? 0 : Convert.ToInt32(code, CultureInfo.InvariantCulture);
			}
		}
	}
}
