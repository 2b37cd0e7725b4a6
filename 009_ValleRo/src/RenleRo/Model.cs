using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "model" node.
	/// </summary>
	[Serializable()]
	public class Model : ListObj, IFace, ITip
	{
		/// <summary>
		/// Null until Tip is assigned.
		/// </summary>
		private string sTip;

		public Model(string sText, int nDbCode)
			: base(sText, nDbCode)
		{	}

	// Implementation of interface IFace
		public ImageIndexes ImageIndex
		{
			get{ return ImageIndexes.DEV_MODEL; }
		}
	//	end of implementation IFace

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
			// Two models match when their DbCode matches. Text and tooltip play no part, and
			// derived instances count too.
			if(!(obj is Model))
				return false;
			if(((Model) obj).DbCode == DbCode)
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
