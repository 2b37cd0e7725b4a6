using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "Calibration module range" node.
	/// </summary>
	[Serializable]
	public class CalModuleRange : ListObj, IFace, ITip
	{
		/// <summary>
		/// Null until Tip is assigned.
		/// </summary>
		private string sTip;

		public CalModuleRange(string sText, int nDbCode)
			: base(sText, nDbCode)
		{	}

	// Implementation of interface IFace
		public ImageIndexes ImageIndex
		{
			get{ return ImageIndexes.RANGE; }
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
			// Ranges compare by DbCode only. Differing text or tooltip still counts as the same
			// range.
			if(!(obj is CalModuleRange))
				return false;
			if(((CalModuleRange) obj).DbCode == DbCode)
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
