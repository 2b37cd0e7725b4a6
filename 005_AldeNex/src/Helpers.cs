using System.Data.OleDb;
using System;

namespace AldeNex
{
	/// <summary>
	/// This class privids a library of Helper Functions
	/// </summary>
	public class Helpers
	{
		

		/// <summary>
		/// Clears of the parameters names and inits value to DbNull.Value
		/// </summary>
		public static void ClearParameters(ref OleDbParameterCollection dBParameters)
		{
			// Only values are reset; names and types stay, so the collection can be reused for the
			// next call with every parameter sent as a database null.
			foreach(OleDbParameter param in dBParameters)
				// init value with an AccessDataBase Null
				param.Value = DBNull.Value;
		}


		/// <summary>
		/// This method takes an object and handles DBNull. Purspose is to trim the string
		/// </summary>
		public static string GetString(object item)
		{
			if(item is DBNull) return null;

			// Non-null values are converted through ToString, so numbers and dates also come back
			// as trimmed text.
			return item.ToString().Trim();
		}
	}
}
