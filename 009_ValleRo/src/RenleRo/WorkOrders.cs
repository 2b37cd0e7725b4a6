using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "work order folder" node.
	/// </summary>
	[Serializable()]
	public class WorkOrders : Base, IFace, ITip
	{
		public WorkOrders(string sText)
			: base(sText)
		{	}

	// Implementation of interface IFace
		public ImageIndexes ImageIndex
		{
			// The tooltip auto-property below stays null until set.
			get{ return ImageIndexes.WORK_ORDERS_FOLDER; }
		}

	//	implementation of the interface ITip
		public string Tip { get; set; }
	//	end of implementation of the interface ITip

	//	escape implementation of IFace
		public override bool Equals(object obj)
		{
			// Every WorkOrders node equals every other one, so the tree can hold only one distinct
			// work order folder.
			if(!(obj is WorkOrders))
				return false;
			return true;
		}

		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
	}
}
