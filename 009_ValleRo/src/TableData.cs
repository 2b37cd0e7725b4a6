using System;
using System.Data;
using System.Globalization;

namespace ValleRo
{
	/// <summary>
	/// The fields of the first row of one data table, as a data view shows and edits them. The
	/// values keep the column types: the setter converts what the view gives, so wrong input
	/// raises FormatException or, for a text longer than the column, ArgumentOutOfRangeException.
	/// Serializable so it crosses the remoting boundary.
	/// </summary>
	[Serializable()]
	public class TableData
	{
		/// <summary>
		/// How a changed field is described in the audit trail.
		/// </summary>
		[Serializable()]
		public class ChangeInfo
		{
			public string FriendlyName;
			public object FriendlyValue;
			public object OldFriendlyValue;
		}

		private readonly string tableName;
		private readonly string[] names;
		private readonly Type[] types;
		private readonly int[] maxLengths;
		private readonly object[] oldValues;
		private readonly object[] values;
		private readonly ChangeInfo[] changeInfos;

		/// <summary>
		/// Takes the fields of the first row of the table; a table with no rows gives no fields.
		/// </summary>
		public TableData(DataTable table)
		{
			tableName = table.TableName;
			int count = table.Rows.Count > 0 ? table.Columns.Count : 0;
			names = new string[count];
			types = new Type[count];
			maxLengths = new int[count];
			oldValues = new object[count];
			values = new object[count];
			changeInfos = new ChangeInfo[count];
			for (int i = 0; i < count; i++)
			{
				DataColumn column = table.Columns[i];
				names[i] = column.ColumnName;
				types[i] = column.DataType;
				maxLengths[i] = column.MaxLength;
				oldValues[i] = table.Rows[0][i];
				values[i] = oldValues[i];
			}
		}

		public string TableName
		{
			get { return tableName; }
		}

		/// <summary>
		/// Number of fields.
		/// </summary>
		public int Count
		{
			get { return names.Length; }
		}

		public string ItemName(int index)
		{
			return names[index];
		}

		/// <summary>
		/// The maximum text length of the field, -1 when the column sets none.
		/// </summary>
		public object MaxLength(int index)
		{
			return maxLengths[index];
		}

		/// <summary>
		/// The value read from the database.
		/// </summary>
		public object OldValue(int index)
		{
			return oldValues[index];
		}

		public bool IsChanged(int index)
		{
			return !object.Equals(oldValues[index], values[index]);
		}

		public void SetChangeInfo(int index, ChangeInfo info)
		{
			changeInfos[index] = info;
		}

		public ChangeInfo GetChangeInfo(int index)
		{
			return changeInfos[index];
		}

		public object this[int index]
		{
			get { return values[index]; }
			set { values[index] = ConvertValue(index, value); }
		}

		/// <summary>
		/// The field by column name (case-insensitive).
		/// </summary>
		public object this[string fieldName]
		{
			get { return values[IndexOf(fieldName)]; }
			set
			{
				int index = IndexOf(fieldName);
				values[index] = ConvertValue(index, value);
			}
		}

		private int IndexOf(string fieldName)
		{
			for (int i = 0; i < names.Length; i++)
			{
				if (string.Equals(names[i], fieldName, StringComparison.OrdinalIgnoreCase))
					return i;
			}
			throw new ArgumentException("Table " + tableName + " has no field " + fieldName + ".", "fieldName");
		}

		private object ConvertValue(int index, object value)
		{
			Type type = types[index];
			if (value == null || value is DBNull)
				return DBNull.Value;
			if (value is string && type != typeof(string) && ((string)value).Trim().Length == 0)
				return DBNull.Value;
			if (type.IsInstanceOfType(value))
			{
				if (value is string && maxLengths[index] >= 0 && ((string)value).Length > maxLengths[index])
					throw new ArgumentOutOfRangeException(names[index], value, "The text is longer than " + maxLengths[index] + " characters.");
				return value;
			}
			if (type == typeof(Guid))
				return new Guid(value.ToString());
			if (type == typeof(string))
				return ConvertValue(index, Convert.ToString(value, CultureInfo.CurrentCulture));
			if (type == typeof(bool) && value is string)
				return bool.Parse((string)value);
			try
			{
				return Convert.ChangeType(value, type, CultureInfo.CurrentCulture);
			}
			catch (InvalidCastException ex)
			{
				throw new FormatException(ex.Message, ex);
			}
			catch (OverflowException ex)
			{
				throw new ArgumentOutOfRangeException(ex.Message, ex);
			}
		}

		/// <summary>
		/// Writes the values into the first row of the table of the same name in the data set.
		/// Only changed fields are written, so the adapter sees just the real changes.
		/// </summary>
		public void UpdateToDataset(DataSet dataSet)
		{
			UpdateToDataset(dataSet, 0);
		}

		/// <summary>
		/// The same for the row at rowIndex of the table.
		/// </summary>
		public void UpdateToDataset(DataSet dataSet, int rowIndex)
		{
			DataTable table = dataSet.Tables[tableName];
			DataRow row = table.Rows[rowIndex];
			for (int i = 0; i < names.Length; i++)
			{
				if (!table.Columns.Contains(names[i]) || table.Columns[names[i]].ReadOnly)
					continue;
				if (!object.Equals(row[names[i]], values[i]))
					row[names[i]] = values[i];
			}
		}
	}
}
