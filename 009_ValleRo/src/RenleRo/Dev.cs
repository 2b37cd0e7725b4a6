using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "device" node.
	/// </summary>
	[Serializable()]
	public class Dev : ListObj, IFace, ITip, INiceTreeNode
	{
		private string sTip;
		private bool bMayHaveChildren = true;
		private CheckOutStatus checkOutStatus = CheckOutStatus.FREE;
		private string sWorkOrderNumber;

		public Dev(string sText, int devCode)
			: base(sText, devCode)
		{
			visibleType = ImageIndexes.DEV;
		}

		/// <summary>
		/// The DEVCODE of the device; the same as DbCode.
		/// </summary>
		public int DevCode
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
		/// The work order the device is shown under, or null.
		/// </summary>
		public string WorkOrderNumber
		{
			get { return sWorkOrderNumber; }
			set { sWorkOrderNumber = value; }
		}

		public override bool Equals(object obj)
		{
			// Devices match on their code alone.
			if (!(obj is Dev))
				return false;
			return ((Dev)obj).DevCode == DevCode;
		}

		public override int GetHashCode()
		{
			return DevCode;
		}
	}
}
