/*
 * Reads typed column values by field name from an OLE DB data reader, and returns a fixed default
 * whenever the column holds a database null.
 */
using System;
using System.Text;
using System.Data.OleDb;

using ValleRo;


namespace SelsaRel
{
	internal class ReadDb : MarshalByRefObject
	{

		public static bool IsNull(OleDbDataReader rcrd, string fieldName)
		{
			return rcrd.IsDBNull(rcrd.GetOrdinal(fieldName));
		}

		public static int GetInt32(OleDbDataReader rcrd, string fieldName, int defValue)
		{
			int index = rcrd.GetOrdinal(fieldName);
			// When Helpers.IsOracle is true, the column is read as a decimal and cast to int,
			// which drops any fraction and throws OverflowException outside the int range;
			// otherwise it is read directly as Int32.
			if (Helpers.IsOracle)
				return rcrd.IsDBNull(index) ? defValue : (int)rcrd.GetDecimal(index);
			else
				return rcrd.IsDBNull(index) ? defValue : rcrd.GetInt32(index);
		}

		public static int GetInt32(OleDbDataReader rcrd, string fieldName)
		{
			return GetInt32(rcrd, fieldName, 0);
		}

		public static bool GetBool(OleDbDataReader rcrd, string fieldName)
		{
			int index = rcrd.GetOrdinal(fieldName);
			return rcrd.IsDBNull(index) ? false : rcrd.GetBoolean(index);
		}

		public static double GetDouble(OleDbDataReader rcrd, string fieldName, double defValue)
		{
			int index = rcrd.GetOrdinal(fieldName);
			return rcrd.IsDBNull(index) ? defValue : rcrd.GetDouble(index);
		}

		public static double GetDouble(OleDbDataReader rcrd, string fieldName)
		{
			return GetDouble(rcrd, fieldName, 0.0);
		}

		/// <summary>
		/// A null column gives null here, while GetDateTime gives DateTime.MinValue, GetBool gives
		/// false, and the numeric getters give 0 unless a default is passed.
		/// </summary>
		public static string GetString(OleDbDataReader rcrd, string fieldName)
		{
			int index = rcrd.GetOrdinal(fieldName);
			return rcrd.IsDBNull(index) ? null : rcrd.GetString(index);
		}

		public static DateTime GetDateTime(OleDbDataReader rcrd, string fieldName)
		{
			int index = rcrd.GetOrdinal(fieldName);
			return rcrd.IsDBNull(index) ? DateTime.MinValue : rcrd.GetDateTime(index);
		}

	}
}
