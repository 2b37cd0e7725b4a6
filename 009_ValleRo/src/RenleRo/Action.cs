using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "action" node.
	/// </summary>
	[Serializable()]
	public class Action : ListObj
	{
		/// <summary>
		/// Carries only the ListObj text and database code. It supplies no icon, tooltip or
		/// equality rule of its own.
		/// </summary>
		public Action(string sText, int nDbCode)
			: base(sText, nDbCode)
		{	}
	}
}
