using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Abstract class of the query object that is contained in a query folder "?queries_dev?".
	/// </summary>
	[Serializable()]
	public abstract class QueryBase : Base, IFace
	{
		[CLSCompliant(false)] protected ImageIndexes _imageIndex;

		/// <summary>
		/// Set only by the constructor. IsDevQuery can still be changed afterwards and is false
		/// unless something sets it.
		/// </summary>
		public readonly bool IsHistoryQuery;
		public bool          IsDevQuery;

		public abstract string GetSQL(Filter filter);
		public abstract void getOnlyFilterSQLQuery(bool flag);
		public abstract void useSavedSQLQuery(string sqlQuery);
		public abstract void SetShownNodes(int ShownNodesNumber);

		public QueryBase(string sText, bool isHistoryQuery)
			: base(sText)
		{
			IsHistoryQuery = isHistoryQuery;
			// Starts as the query icon. Derived queries may replace it through the protected
			// field.
			_imageIndex = ImageIndexes.QUERY;
		}

	//  IFace
		public ImageIndexes ImageIndex
		{
			get{ return _imageIndex; }
		}
	//	escape implementation of IFace
		public override bool Equals(object obj)
		{
			// Any two QueryBase instances are equal, whatever their text or derived type.
			if(!(obj is QueryBase))
				return false;
			return true;
		}

		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
	}
}
