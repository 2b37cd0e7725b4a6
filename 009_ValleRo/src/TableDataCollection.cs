using System;
using System.Collections;
using System.Data;

namespace ValleRo
{
	/// <summary>
	/// The tables of a data view's data set, each as a TableData of its first row.
	/// </summary>
	[Serializable()]
	public class TableDataCollection : CollectionBase
	{
		public TableDataCollection()
		{ }

		public TableDataCollection(DataSet dataSet)
		{
			foreach (DataTable table in dataSet.Tables)
				List.Add(new TableData(table));
		}

		public TableData this[int index]
		{
			get { return (TableData)List[index]; }
		}

		/// <summary>
		/// The table of the given name (case-insensitive), or null.
		/// </summary>
		public TableData this[string tableName]
		{
			get
			{
				foreach (TableData data in List)
				{
					if (string.Equals(data.TableName, tableName, StringComparison.OrdinalIgnoreCase))
						return data;
				}
				return null;
			}
		}

		public int Add(TableData value)
		{
			return List.Add(value);
		}
	}
}
