using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "calibrator model" node.
	/// </summary>
	[Serializable()]
	public class CalibratorModel : ListObj, IFace, ITip
	{
		private string sTip;

		public CalibratorModel(string sText, int nDbCode)
			: base(sText, nDbCode)
		{
			visibleType = ImageIndexes.CAL_MODEL;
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
			if (!(obj is CalibratorModel))
				return false;
			return ((CalibratorModel)obj).DbCode == DbCode;
		}

		public override int GetHashCode()
		{
			return DbCode;
		}
	}
}
