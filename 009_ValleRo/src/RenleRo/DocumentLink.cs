using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// A link from an object to a document; DbCode is the code of the link row.
	/// </summary>
	[Serializable()]
	public class DocumentLink : ListObj, IFace, ITip
	{
		private string sTip;

		public DocumentLink(string sText, int nDbCode)
			: base(sText, nDbCode)
		{
			visibleType = ImageIndexes.DOCUMENT;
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
		/// Code of the object the document belongs to.
		/// </summary>
		public int ParentCode { get; set; }
		/// <summary>
		/// Kind of that object, a ValtaRa.Constants.ParentTypes value.
		/// </summary>
		public int ParentType { get; set; }
		/// <summary>
		/// The document: a file path or name.
		/// </summary>
		public string Name
		{
			get { return sText; }
			set { sText = value; }
		}
		public string Description { get; set; }
		/// <summary>
		/// True when the document goes to the calibrator with the procedure.
		/// </summary>
		public bool SendToCalibrator { get; set; }
		/// <summary>
		/// True when the file itself is kept in the database.
		/// </summary>
		public bool FileStoredInDatabase { get; set; }
		/// <summary>
		/// The file contents to store in the database.
		/// </summary>
		public byte[] FileToStore { get; set; }

		public override bool Equals(object obj)
		{
			// Objects of this type match on DbCode alone.
			if (!(obj is DocumentLink))
				return false;
			return ((DocumentLink)obj).DbCode == DbCode;
		}

		public override int GetHashCode()
		{
			return DbCode;
		}
	}
}
