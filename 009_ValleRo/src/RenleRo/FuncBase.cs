using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// A function of a position or a device (PosFunc, DevFunc) or of a template (TemplFunc).
	/// </summary>
	[Serializable()]
	public abstract class FuncBase : Base, IFace, ITip, INiceTreeNode, IDbKey
	{
		private int funcCode;
		private string sTip;
		private bool bMayHaveChildren;
		private bool bCanBeCalibrated;
		private bool bParentApproved = true;
		private string sNamePrefix;
		private bool bShowLongName;

		public FuncBase(string sText, int funcCode)
			: base(sText)
		{
			this.funcCode = funcCode;
			visibleType = ImageIndexes.FUNCT;
		}

		public int FuncCode
		{
			get { return funcCode; }
			set { funcCode = value; }
		}

		// IDbKey
		public int Code
		{
			get { return funcCode; }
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

		public bool MayHaveChildren
		{
			get { return bMayHaveChildren; }
			set { bMayHaveChildren = value; }
		}

		public bool CanBeCalibrated
		{
			get { return bCanBeCalibrated; }
			set { bCanBeCalibrated = value; }
		}

		/// <summary>
		/// False when the position or device that owns the function is not approved.
		/// </summary>
		public bool ParentApproved
		{
			get { return bParentApproved; }
			set { bParentApproved = value; }
		}

		/// <summary>
		/// The ID of the owning position or device.
		/// </summary>
		public string NamePrefix
		{
			get { return sNamePrefix; }
			set { sNamePrefix = value; }
		}

		/// <summary>
		/// When true, ToString gives "NamePrefix/text".
		/// </summary>
		public bool ShowLongName
		{
			get { return bShowLongName; }
			set { bShowLongName = value; }
		}

		/// <summary>
		/// A new object of the same type with the same values.
		/// </summary>
		public abstract FuncBase Clone();

		public override string ToString()
		{
			if (bShowLongName && !string.IsNullOrEmpty(sNamePrefix))
				return sNamePrefix + "/" + sText;
			return sText;
		}

		public override bool Equals(object obj)
		{
			// Functions match on type and function code.
			if (obj == null || obj.GetType() != GetType())
				return false;
			return ((FuncBase)obj).FuncCode == funcCode;
		}

		public override int GetHashCode()
		{
			return funcCode;
		}
	}
}
