using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "calibrator" node.
	/// </summary>
	[Serializable()]
	public class Calibrator : ListObj, IFace, ITip
	{
		private string sTip;

		public Calibrator(string sText, int nDbCode)
			: base(sText, nDbCode)
		{
			visibleType = ImageIndexes.CALIBRATOR;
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
			if (!(obj is Calibrator))
				return false;
			return ((Calibrator)obj).DbCode == DbCode;
		}

		public override int GetHashCode()
		{
			return DbCode;
		}
	}
}
