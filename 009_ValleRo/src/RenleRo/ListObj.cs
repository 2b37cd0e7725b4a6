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
		private int nDbCode;

		public ListObj(string sText, int nDbCode)
			: base(sText)
		{
			this.nDbCode = nDbCode;
		}

		public int DbCode
		{
			get { return nDbCode; }
			set { nDbCode = value; }
		}

		// IDbKey
		public int Code
		{
			get { return nDbCode; }
		}
	}
}
