using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "position" node.
	/// </summary>
	[Serializable()]
	public class Pos : ListObj, IFace, ITip, INiceTreeNode
	{
		private string sTip;
		private bool bMayHaveChildren = true;
		private CheckOutStatus checkOutStatus = CheckOutStatus.FREE;
		private string sWorkOrderNumber;

		public Pos(string sText, int posCode)
			: base(sText, posCode)
		{
			visibleType = ImageIndexes.POS;
		}

		/// <summary>
		/// The POSCODE of the position; the same as DbCode.
		/// </summary>
		public int PosCode
		{
			get { return DbCode; }
			set { DbCode = value; }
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

		public bool MayHaveChildren
		{
			get { return bMayHaveChildren; }
			set { bMayHaveChildren = value; }
		}

		public CheckOutStatus CheckOutStatus
		{
			get { return checkOutStatus; }
			set { checkOutStatus = value; }
		}

		/// <summary>
		/// The work order the position is shown under, or null.
		/// </summary>
		public string WorkOrderNumber
		{
			get { return sWorkOrderNumber; }
			set { sWorkOrderNumber = value; }
		}

		public override bool Equals(object obj)
		{
			// Positions match on their code alone.
			if (!(obj is Pos))
				return false;
			return ((Pos)obj).PosCode == PosCode;
		}

		public override int GetHashCode()
		{
			return PosCode;
		}
	}
}
