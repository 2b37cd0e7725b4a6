using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// An object that is a row of a database table: its text and its database code. Combo boxes
	/// and lists hold these and show the text.
	/// </summary>
	[Serializable()]
	public class ListObj : Base, IDbKey
	{
		public ListObj(string sText, int nDbCode)
			: base(sText)
		{
			DbCode = nDbCode;
		}

		// IDbKey
		public int Code
		{
			get { return DbCode; }
		}
	}
}
