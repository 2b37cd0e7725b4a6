using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "calibration module model" node.
	/// </summary>
	[Serializable()]
	public class CalModuleModel : ListObj, IFace, ITip
	{
		private string sTip;

		public CalModuleModel(string sText, int nDbCode)
			: base(sText, nDbCode)
		{
			visibleType = ImageIndexes.MOD_MODEL_INT;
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

		public override bool Equals(object obj)
		{
			// Objects of this type match on DbCode alone.
			if (!(obj is CalModuleModel))
				return false;
			return ((CalModuleModel)obj).DbCode == DbCode;
		}

		public override int GetHashCode()
		{
			return DbCode;
		}
	}
}
