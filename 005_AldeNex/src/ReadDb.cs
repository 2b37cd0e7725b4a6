using System;
using System.Data;

namespace AldeNex
{
	/// <summary>
	/// The Oracle switch is static, so it applies to every reader in the process at once.
	/// </summary>
	public class ReadDb
	{
		static private bool isOracle;

		public static bool IsNull(IDataReader rcrd, string fieldName)
		{
			return rcrd.IsDBNull(rcrd.GetOrdinal(fieldName));
		}

		public static int GetInt32(IDataReader rcrd, string fieldName, int defValue)
		{
			int ptr = rcrd.GetOrdinal(fieldName);
			// Oracle returns numeric columns as decimal, so they are read as decimal and cast; a
			// value such as 3.7 becomes 3.
			if(!isOracle)
				return rcrd.IsDBNull(ptr) ? defValue : rcrd.GetInt32(ptr);
			else
				return rcrd.IsDBNull(ptr) ? defValue : (int)(rcrd.GetDecimal(ptr));
		}
		
		public static int GetInt32(IDataReader rcrd, string fieldName)
		{
			// With Oracle, a null field gives 0 through the decimal default, matching the
			// non-Oracle path.
			if(!isOracle)
				return GetInt32(rcrd, fieldName, 0);
			else
				return (int) GetDecimal(rcrd, fieldName, 0);
		}

		public static uint GetUInt32(IDataReader rcrd, string fieldName, uint defValue)
		{
			int ptr = rcrd.GetOrdinal(fieldName);
			// Negative stored values are cast without a range check, so -1 becomes 4294967295.
			if(!isOracle)
				return rcrd.IsDBNull(ptr) ? defValue : (uint) rcrd.GetInt32(ptr);
			else
				return rcrd.IsDBNull(ptr) ? defValue : (uint) rcrd.GetDecimal(ptr);
		}

		public static uint GetUInt32(IDataReader rcrd, string fieldName)
		{
			if(!isOracle)
				return GetUInt32(rcrd, fieldName, 0);
			else
				return (uint) (int) GetDecimal(rcrd, fieldName, 0);
		}

		public static bool GetBool(IDataReader rcrd, string fieldName)
		{
			int ptr;

			if(!isOracle) {
						ptr = rcrd.GetOrdinal(fieldName);
						if (rcrd.IsDBNull(ptr)) return false;

						// Only Boolean and Byte field types are recognised; any other type falls
						// through and returns false.
						switch (rcrd.GetFieldType(ptr).ToString()) {
						case "System.Boolean":
							return rcrd.GetBoolean(ptr);

						case "System.Byte":
							// Only a byte of exactly 1 counts as true; 2 or 255 return false.
							if (rcrd.GetByte(ptr)==1) return true;
							break;
						}
			} else {
			    ptr = rcrd.GetOrdinal(fieldName);
		        if(rcrd.IsDBNull(ptr)) return false;
			    // Was MS-Access field of '-1'
		        if(rcrd.GetValue(ptr) is bool) return rcrd.GetBoolean(ptr);
			    // Was Oracle filed value of '1'
			    if(GetDecimal(rcrd, fieldName, 0)==1) return true;
			}

			return false;
		}

		public static double GetDouble(IDataReader rcrd, string fieldName, double defValue)
		{
			int ptr = rcrd.GetOrdinal(fieldName);
			return rcrd.IsDBNull(ptr) ? defValue : rcrd.GetDouble(ptr);
		}

		public static double GetDouble(IDataReader rcrd, string fieldName)
		{
			// NaN marks a null field; test with double.IsNaN, because NaN never equals itself.
			return GetDouble(rcrd, fieldName, Double.NaN);
		}

		public static string GetString(IDataReader rcrd, string fieldName)
		{
			int ptr = rcrd.GetOrdinal(fieldName);
			return rcrd.IsDBNull(ptr) ? null : rcrd.GetString(ptr);
		}

		public static DateTime GetDateTime(IDataReader rcrd, string fieldName)
		{
			int ptr = rcrd.GetOrdinal(fieldName);
			// DateTime.MinValue stands for a null date.
			return rcrd.IsDBNull(ptr) ? DateTime.MinValue : rcrd.GetDateTime(ptr);
		}

		public static decimal GetDecimal(IDataReader rcrd, string fieldName, decimal defValue)
		{
			int ptr = rcrd.GetOrdinal(fieldName);
			return rcrd.IsDBNull(ptr) ? defValue : rcrd.GetDecimal(ptr);
		}

		/// <summary>
		/// This flag is true when we are connected to an Oracle DataBase. 
		/// This is needed because some meaningures are done differently under Oracle among then:
		///    Int32  = (int) GetDecimal (IDataReader rcrd, string fieldName)
		///    UInt32 = (uint)GetDecimal (IDataReader rcrd, string fieldName)
		///    bool   = GetDecimal (IDataReader rcrd, string fieldName) == 1
		/// </summary>
		static public bool IsOracle
		{
		  get
		  {
			return isOracle;
		  }
		  set
		  {
			isOracle = value;
		  }
		}

		/// <summary>
		/// This flag is true when we are connected to an Oracle DataBase. 
		/// This is needed because some meaningures are done differently under Oracle among then:
		///    Int32  = (int) GetDecimal (IDataReader rcrd, string fieldName)
		///    UInt32 = (uint)GetDecimal (IDataReader rcrd, string fieldName)
		///    bool   = GetDecimal (IDataReader rcrd, string fieldName) == 1
		/// </summary>
		public bool IsOracleInBusinessBridge
		{
		  get
		  {
			return isOracle;
		  }
		  set
		  {
			isOracle = value;
		  }
		}
	}
}
