using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// An electronic signature or approval of an object; DbCode is the code of the signature row.
	/// </summary>
	[Serializable()]
	public class Signature : ListObj, IFace, ITip
	{
		private string sTip;

		public Signature(string sText, int nDbCode)
			: base(sText, nDbCode)
		{
			visibleType = ImageIndexes.DATA;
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
		/// Code of the signed position, device or event (the column GetList names).
		/// </summary>
		public int SignTargetCode { get; set; }
		/// <summary>
		/// Whether the signature is an electronic signature or a regular approval.
		/// </summary>
		public ValleRo.BxConst.ApproveTypes ApproveType { get; set; }
		/// <summary>
		/// What the signature is for: a position, a device, both, or a calibration event.
		/// </summary>
		public ValleRo.BxConst.QSignatureTargets SignatureParent { get; set; }
		public DateTime SignTime { get; set; }
		public DateTime SignUtcTime { get; set; }
		/// <summary>
		/// Code of the audit trail row written with the signature.
		/// </summary>
		public int AuditTrailRef { get; set; }
		public int SignVersion { get; set; }
		/// <summary>
		/// Code of the chosen signature status (pick list SIGNSTATUS), 0 for none.
		/// </summary>
		public int SignStatusCode { get; set; }
		/// <summary>
		/// Text of the signature status.
		/// </summary>
		public string SignStatus { get; set; }
		public bool Approved { get; set; }
		public string SignedByID { get; set; }
		public string SignedByName { get; set; }
		public string SignedByTitle { get; set; }
		public string CertificateNo { get; set; }

		public override bool Equals(object obj)
		{
			// Objects of this type match on DbCode alone.
			if (!(obj is Signature))
				return false;
			return ((Signature)obj).DbCode == DbCode;
		}

		public override int GetHashCode()
		{
			return DbCode;
		}
	}
}
