using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Function of a device.
	/// </summary>
	[Serializable()]
	public class DevFunc : FuncBase
	{
		private bool bIsLinked;

		/// <param name="isLinked">true when the function is linked to a position function</param>
		public DevFunc(string sText, int funcCode, bool isLinked)
			: base(sText, funcCode)
		{
			bIsLinked = isLinked;
		}

		public bool IsLinked
		{
			get { return bIsLinked; }
			set { bIsLinked = value; }
		}

		public override FuncBase Clone()
		{
			return new DevFunc(sText, FuncCode, bIsLinked)
			{Tip = Tip, MayHaveChildren = MayHaveChildren, DueState = DueState, CanBeCalibrated = CanBeCalibrated,
				ParentApproved = ParentApproved, NamePrefix = NamePrefix, ShowLongName = ShowLongName, visibleType = visibleType};
		}
	}
}
