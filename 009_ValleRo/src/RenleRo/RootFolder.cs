using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class that represents a base class for the root folder in which other nodes are stored.
	/// </summary>
	[Serializable()]
	public class RootFolder : Base, IFace, ITip
	{
		/// <summary>
		/// Null until Tip is assigned.
		/// </summary>
		private string sTip;
		public RootFolder(string sText)
			: base(sText)
		{	}

	// Implementation of interface IFace
		public ImageIndexes ImageIndex
		{
			get{ return ImageIndexes.FOLDER; }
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
			// Any two RootFolder instances are equal regardless of their text. Tooltips are
			// ignored as well.
			if(!(obj is RootFolder))
				return false;
			return true;
		}

		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
	}
}
