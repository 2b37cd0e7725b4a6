using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class that implements function info for a templat func ?class? file.
	/// </summary>
	[Serializable()]
	public class TemplFunc : FuncBase
	{
		public TemplFunc(string sText, int funcCode)
			: base(sText, funcCode)
		{	}
		
		/// <summary>
		/// Always returns new instance of TemplFunc object.
		/// </summary>
		public override FuncBase Clone()
		{
			// Null strings stay null because string.Copy throws on null. Otherwise each string is
			// copied, and the flags are carried over so the clone shows and behaves like the
			// source.
			return new ValleRo.RenleRo.TemplFunc(sText != null ? string.Copy(sText) : null, FuncCode)
			{Tip = Tip != null ? string.Copy(Tip) : null, MayHaveChildren = MayHaveChildren, DueState = DueState, CanBeCalibrated = CanBeCalibrated, 
				NamePrefix = NamePrefix != null ? string.Copy(NamePrefix) : null, ShowLongName = ShowLongName};
		}
	}
}
