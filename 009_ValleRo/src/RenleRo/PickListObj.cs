using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// An entry of a pick list (a table of values the user picks from); removed entries stay for old rows.
	/// </summary>
	[Serializable()]
	public class PickListObj : ListObj, IFace, ITip
	{
		private string sTip;
		private bool bRemoved;

		public PickListObj(string sText, int nDbCode, bool isRemoved)
			: base(sText, nDbCode)
		{
			visibleType = ImageIndexes.DATA;
			bRemoved = isRemoved;
		}

		public ImageIndexes ImageIndex
		{
			get { return visibleType; }
		}

		public string Tip
		{
			get { return sTip; }
			set { sTip = value; }
		}

		/// <summary>
		/// True when the entry is no longer offered for new data.
		/// </summary>
		public bool Removed
		{
			get { return bRemoved; }
			set { bRemoved = value; }
		}

		public override bool Equals(object obj)
		{
			// Objects of this type match on DbCode alone.
			if (!(obj is PickListObj))
				return false;
			return ((PickListObj)obj).DbCode == DbCode;
		}

		public override int GetHashCode()
		{
			return DbCode;
		}
	}
}
