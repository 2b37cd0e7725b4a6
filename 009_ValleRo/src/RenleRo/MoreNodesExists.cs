/*
 * Tree placeholder node that stands for further results; it carries its display text through Base,
 * a tooltip, and a stored last-returned index.
 */
using System;

namespace ValleRo.RenleRo
{
	[Serializable]
	public class MoreNodesExists : ValleRo.RenleRo.Base, ValleRo.RenleRo.ITip
	{// this class is used to represent MoreNodesExists node in treeview
		#region VARIABLE SECTION
		private int lastReturnedIndex;
		private string sTip;
		#endregion

        public MoreNodesExists(string sText) : base(sText) { }

        public ImageIndexes ImageIndex
        {
            get
            {
                // Always reports the NEXT_RESULTS image.
                return ImageIndexes.NEXT_RESULTS;
            }
        }

		/// <summary>
		/// Plain stored value that stays 0 until set.
		/// </summary>
		public int LastReturnedIndex
		{
			get
			{
				return lastReturnedIndex;
			}
			set
			{
				lastReturnedIndex = value;
			}
		}

		public string Tip
		{
			get
			{
				return sTip;
			}
			set
			{
				sTip = value;
			}
		}
	}
}
