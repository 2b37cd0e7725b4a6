/*
 * Holds plant items that carry a parent code and sort by tag, in a list whose index wraps around
 * and which refuses null entries.
 */
using System;
using System.Collections;

namespace SelsaRel.PlantStructure
{
	[Serializable]
	public class PlantNode : ValleRo.RenleRo.PlantItem, IComparable
	{
		private int _parent;

		public int Parent
		{
			get { return _parent; }
			set { _parent = value; }
		}

		/// <summary>
		/// Any object whose type is not exactly PlantNode, including a subclass, gets -1; otherwise
		/// the two tags are compared with String.Compare.
		/// </summary>
		public int CompareTo(object obj)
		{
			if (obj.GetType() != typeof(PlantNode))
				return -1;

			return String.Compare(this.Tag, (obj as PlantNode).Tag);
		}

	}

	/////////////////////////////////////////////////////////////////////

	[Serializable]
	public class PlantNodesList : CollectionBase
	{
		public PlantNode this[int indx]
		{
			get
			{
				// The index wraps modulo Count, so with three nodes index 4 returns node 1; an
				// empty list returns null.
				return Count > 0 ? (PlantNode)this.InnerList[indx % Count] : null;
			}
		}


		public int Add(PlantNode node)
		{
			// A null node is not stored, and -1 is returned instead of a position.
			return node != null ? InnerList.Add(node) : -1;
		}


		public void Reverse()
		{
			InnerList.Reverse();
		}


		public void CopyTo(Array dest)
		{
			InnerList.CopyTo(dest);
		}

		public void CopyTo(Array dest, int destStartIndx)
		{
			InnerList.CopyTo(dest, destStartIndx);
		}

		public void CopyTo(int startIndx, Array dest, int destStartIndx, int counter)
		{
			InnerList.CopyTo(startIndx, dest, destStartIndx, counter);
		}

		public Array ToArray()
		{
			return InnerList.ToArray();
		}

		public Array ToArray(Type type)
		{
			return InnerList.ToArray(type);
		}
	}
}
