using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "manufacturer" node.
	/// </summary>
	[Serializable()]
	public class Manufacturer : ListObj, IFace, ITip
	{
		/// <summary>
		/// Null until Tip is assigned.
		/// </summary>
		private string sTip;

		public Manufacturer(string sText, int nDbCode)
			: base(sText, nDbCode)
		{	}

	// Implementation of interface IFace
		public ImageIndexes ImageIndex
		{
			get{ return ImageIndexes.MANUFACTUR; }
		}

	//	implementation of the interface ITip
		public string Tip
		{
			get{ return sTip; }
			set{ sTip = value; }
		}
	//	end of implementation of the interface ITip

	//	escape implementation of IFace
		public override bool Equals(object obj)
		{
			// Equality rests on DbCode alone, so text and tooltip are ignored. A derived instance
			// with the same code also matches.
			if(!(obj is Manufacturer))
				return false;
			if(((Manufacturer) obj).DbCode == DbCode)
				return true;
			else
				return false;
		}

		public override int GetHashCode()
		{
			return base.GetHashCode();
		}

	}
}
