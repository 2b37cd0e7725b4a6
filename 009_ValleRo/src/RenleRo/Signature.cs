using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// An electronic signature or approval of an object; DbCode is the code of the signature row.
	/// </summary>
	[Serializable()]
	public class Signature : ListObj, IFace, ITip
	{
		private string sTip;

		public Signature(string sText, int nDbCode)
			: base(sText, nDbCode)
		{
			visibleType = ImageIndexes.DATA;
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
			if (!(obj is Signature))
				return false;
			return ((Signature)obj).DbCode == DbCode;
		}

		public override int GetHashCode()
		{
			return DbCode;
		}
	}
}
