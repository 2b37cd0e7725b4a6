using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Root of every object that travels between the data server and the client trees, lists and
	/// views. It carries the shown text, the due state and the image chosen by the data layer.
	/// </summary>
	[Serializable()]
	public class Base
	{
		/// <summary>
		/// The text shown for the object; ToString returns it.
		/// </summary>
		protected string sText;

		/// <summary>
		/// Image picked by the data layer through SetVisibleType; UNDEFINED until set.
		/// </summary>
		protected ImageIndexes visibleType = ImageIndexes.UNDEFINED;

		private DueStatus dueState = DueStatus.NOTDUEFOR;
		private int nDbCode;

		public Base(string sText)
		{
			this.sText = sText;
		}

		/// <summary>
		/// The database code of the object; 0 for objects that are no table row.
		/// </summary>
		public int DbCode
		{
			get { return nDbCode; }
			set { nDbCode = value; }
		}

		public DueStatus DueState
		{
			get { return dueState; }
			set { dueState = value; }
		}

		/// <summary>
		/// Sets the image that the object's ImageIndex reports.
		/// </summary>
		public void SetVisibleType(ImageIndexes imageIndex)
		{
			visibleType = imageIndex;
		}

		/// <summary>
		/// False when the data layer marked the object inactive by giving it one of the INACTIVE_ images.
		/// </summary>
		public bool IsActive
		{
			get { return !visibleType.ToString().StartsWith("INACTIVE_", StringComparison.Ordinal); }
		}

		public override string ToString()
		{
			return sText;
		}
	}
}
