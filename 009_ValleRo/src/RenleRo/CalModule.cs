using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "calibration module" node; external modules show their own image.
	/// </summary>
	[Serializable()]
	public class CalModule : ListObj, IFace, ITip
	{
		private string sTip;
		private bool bExternal;

		public CalModule(string sText, int nDbCode, bool isExternal)
			: base(sText, nDbCode)
		{
			visibleType = ImageIndexes.MOD_INT;
			bExternal = isExternal;
			if (isExternal)
				visibleType = ImageIndexes.MOD_EXT;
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

		/// <summary>
		/// True for a module outside the calibrator.
		/// </summary>
		public bool IsExternal
		{
			get { return bExternal; }
			set { bExternal = value; }
		}

		public override bool Equals(object obj)
		{
			// Objects of this type match on DbCode alone.
			if (!(obj is CalModule))
				return false;
			return ((CalModule)obj).DbCode == DbCode;
		}

		public override int GetHashCode()
		{
			return DbCode;
		}
	}
}
