using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "work order" node.
	/// </summary>
	[Serializable()]
	public class WorkOrder : ListObj, IFace, ITip
	{
		private string sTip;

		public WorkOrder(string sText, int nDbCode)
			: base(sText, nDbCode)
		{
			visibleType = ImageIndexes.WORK_ORDER;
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

		public override bool Equals(object obj)
		{
			// Objects of this type match on DbCode alone.
			if (!(obj is WorkOrder))
				return false;
			return ((WorkOrder)obj).DbCode == DbCode;
		}

		public override int GetHashCode()
		{
			return DbCode;
		}
	}
}
