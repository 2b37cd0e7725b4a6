using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "plant structure item" node: its tag, the path of its parents and its
	/// database code.
	/// </summary>
	[Serializable()]
	public class PlantItem : ListObj, IFace, ITip, INiceTreeNode
	{
		private string sTag;
		private string sPath;
		private string sTip;
		private bool bMayHaveChildren = true;

		public PlantItem()
			: this("", "", 0)
		{ }

		public PlantItem(string sTag, string sPath, int nDbCode)
			: base(sTag, nDbCode)
		{
			this.sTag = sTag;
			this.sPath = sPath;
			visibleType = ImageIndexes.NODE;
		}

		/// <summary>
		/// The tag of the item; ToString shows it.
		/// </summary>
		public string Tag
		{
			get { return sTag; }
			set { sTag = value; sText = value; }
		}

		/// <summary>
		/// The path of the parent items.
		/// </summary>
		public string Path
		{
			get { return sPath; }
			set { sPath = value; }
		}

		/// <summary>
		/// Code of the parent item; 0 at the top of the plant structure.
		/// </summary>
		public int ParentCode { get; set; }

		public ImageIndexes ImageIndex
		{
			get { return visibleType; }
		}

		public string Tip
		{
			get { return sTip; }
			set { sTip = value; }
		}

		public bool MayHaveChildren
		{
			get { return bMayHaveChildren; }
			set { bMayHaveChildren = value; }
		}

		/// <summary>
		/// The PATH of this item under a parent whose PATH is parentPath: the parent's path, then this
		/// item's code and a dot (a top item, with no parent path, gets its code and a dot), so that
		/// PATH LIKE 'path%' finds the item and everything under it.
		/// </summary>
		public string MakePathFromParentPath(string parentPath)
		{
			return (parentPath ?? "") + DbCode.ToString() + ".";
		}

		public override bool Equals(object obj)
		{
			if (!(obj is PlantItem))
				return false;
			return ((PlantItem)obj).DbCode == DbCode;
		}

		public override int GetHashCode()
		{
			return DbCode;
		}
	}
}
