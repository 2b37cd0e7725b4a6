using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "user_group" node.
	/// </summary>
	[Serializable()]
	public class UserGroup : ListObj, IFace, ITip, IColor
	{
		private string sTip;
		private bool   bSiteGroup;

		public UserGroup(string sText, int nDbCode)
			: base(sText, nDbCode)
		{	}

	// Implementation of interface IFace
		public ImageIndexes ImageIndex
		{
			get{ return ImageIndexes.USER_GROUP; }
		}
	//	end of implementation IFace

	//	implementation of the interface ITip
		public string Tip { get{ return sTip; } set{ sTip = value; } }
	//	end of implementation of the interface ITip

	//	IColor
		public bool SiteGroup { get{ return bSiteGroup; } set{ bSiteGroup = value; } }
		/// <summary>
		/// Site groups report 255 and all other groups report 0. Changing SiteGroup changes the
		/// colour at once.
		/// </summary>
		public int Color { get { return bSiteGroup ? 255 : 0; } }
	//	escape implementation of IFace
		public override bool Equals(object obj)
		{
			// User groups match on DbCode alone, ignoring the site flag, text and tooltip.
			if(!(obj is UserGroup))
				return false;
			if(((UserGroup) obj).DbCode == DbCode)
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
