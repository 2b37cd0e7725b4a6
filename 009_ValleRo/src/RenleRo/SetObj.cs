using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "set" node: a named set of positions or of devices.
	/// </summary>
	[Serializable()]
	public class SetObj : ListObj, IFace, ITip
	{
		private string sTip;
		private SetTypes setType;

		public SetObj(string sText, int nDbCode, SetTypes setType)
			: base(sText, nDbCode)
		{
			visibleType = ImageIndexes.SET_POS;
			this.setType = setType;
			if (setType == SetTypes.DEV_SET)
				visibleType = ImageIndexes.SET_DEV;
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

		public SetTypes SetType
		{
			get { return setType; }
			set { setType = value; }
		}

		/// <summary>
		/// The code of the set; the same as DbCode.
		/// </summary>
		public int SetCode
		{
			get { return DbCode; }
			set { DbCode = value; }
		}

		public override bool Equals(object obj)
		{
			// Objects of this type match on DbCode alone.
			if (!(obj is SetObj))
				return false;
			return ((SetObj)obj).DbCode == DbCode;
		}

		public override int GetHashCode()
		{
			return DbCode;
		}
	}
}
