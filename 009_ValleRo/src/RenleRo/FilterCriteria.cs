using System;
using System.Globalization;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// One condition of a filter: a table field compared with a value. The filter views build
	/// these from their controls, and a saved filter keeps them as XML (XmlSerializer), so the
	/// class has a parameterless constructor and public read/write properties.
	/// </summary>
	[Serializable()]
	public class FilterCriteria
	{
		/// <summary>
		/// The value that makes the condition "field IS NULL".
		/// </summary>
		public const string IsNullValue = "IS NULL";

		private string sTable;
		private string sField;
		private object oValue;
		private string sComparison;
		private string sCondition;

		public FilterCriteria()
		{ }

		public FilterCriteria(string sTable, string sField, object oValue)
		{
			this.sTable = sTable;
			this.sField = sField;
			this.oValue = oValue;
		}

		public string Table
		{
			get { return sTable; }
			set { sTable = value; }
		}

		public string Field
		{
			get { return sField; }
			set { sField = value; }
		}

		public object Value
		{
			get { return oValue; }
			set { oValue = value; }
		}

		/// <summary>
		/// The operator, such as " >=" or " <=". Null means "=" (LIKE for a text with a * or %).
		/// </summary>
		public string Comparison
		{
			get { return sComparison; }
			set { sComparison = value; }
		}

		/// <summary>
		/// How the condition joins the one before it on the same table: " OR " groups the two in
		/// parentheses. Null means " AND ".
		/// </summary>
		public string Condition
		{
			get { return sCondition; }
			set { sCondition = value; }
		}

		/// <summary>
		/// The condition as SQL, for example "DEVICE.DEVID LIKE 'PT%'".
		/// </summary>
		public string ToSQL()
		{
			string column = sTable + "." + sField;
			object value = oValue;
			if (value is ListObj)
				value = ((ListObj)value).DbCode;

			if (value == null || value is DBNull || (value is string && ((string)value).Trim().ToUpperInvariant() == IsNullValue))
				return column + " IS NULL";

			string comparison = sComparison == null ? null : sComparison.Trim();
			if (value is string)
			{
				string text = (string)value;
				if (comparison == null || comparison.Length == 0)
				{
					if (text.IndexOf('*') >= 0 || text.IndexOf('%') >= 0)
						return column + " LIKE " + Helpers.QuoteSQLText(text.Replace('*', '%'));
					comparison = "=";
				}
				return column + " " + comparison + " " + Helpers.QuoteSQLText(text);
			}

			if (comparison == null || comparison.Length == 0)
				comparison = "=";
			return column + " " + comparison + " " + SQLLiteral(value);
		}

		private static string SQLLiteral(object value)
		{
			if (value is bool)
				return (bool)value ? "1" : "0";
			if (value is DateTime)
				return Helpers.SQLDateTime((DateTime)value);
			if (value is Enum)
				return Convert.ToInt64(value, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture);
			if (value is IConvertible)
			{
				TypeCode code = ((IConvertible)value).GetTypeCode();
				if (code >= TypeCode.SByte && code <= TypeCode.Decimal)
					return Convert.ToString(value, CultureInfo.InvariantCulture);
			}
			return Helpers.QuoteSQLText(value.ToString());
		}
	}
}
