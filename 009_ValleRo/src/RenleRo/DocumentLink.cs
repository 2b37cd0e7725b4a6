using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// A link from an object to a document; DbCode is the code of the link row.
	/// </summary>
	[Serializable()]
	public class DocumentLink : ListObj, IFace, ITip
	{
		private string sTip;

		public DocumentLink(string sText, int nDbCode)
			: base(sText, nDbCode)
		{
			visibleType = ImageIndexes.DOCUMENT;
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
			if (!(obj is DocumentLink))
				return false;
			return ((DocumentLink)obj).DbCode == DbCode;
		}

		public override int GetHashCode()
		{
			return DbCode;
		}
	}
}
