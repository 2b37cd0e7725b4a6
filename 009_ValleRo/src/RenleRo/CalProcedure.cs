using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "calibration procedure" node.
	/// </summary>
	[Serializable()]
	public class CalProcedure : ListObj, IFace, ITip
	{
		private string sTip;

		public CalProcedure(string sText, int nDbCode)
			: base(sText, nDbCode)
		{
			visibleType = ImageIndexes.ITEM;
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
		/// Status of the work order of the procedure.
		/// </summary>
		public ValtaRa.Constants.WorkOrderStatuses WorkOrderStatus { get; set; }

		public override bool Equals(object obj)
		{
			// Objects of this type match on DbCode alone.
			if (!(obj is CalProcedure))
				return false;
			return ((CalProcedure)obj).DbCode == DbCode;
		}

		public override int GetHashCode()
		{
			return DbCode;
		}
	}
}
