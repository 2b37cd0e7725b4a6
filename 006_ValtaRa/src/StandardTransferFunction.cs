/*
 * Transfer function whose F and G come from XmtrFunction and whose type can be changed after
 * construction. It writes itself as an XML element named after its runtime class, wrapping the
 * base values.
 */
using System.Xml;

namespace ValtaRa
{
	[System.Serializable]
	public class StandardTransferFunction : XmtrFunction
	{
		/// <summary>
		/// UndefinedNonStandard is not Linear, so XmtrFunction's F and G take their power-law
		/// default branch.
		/// </summary>
		public StandardTransferFunction () : base (ValtaRa.Constants.TrFunTypes.UndefinedNonStandard)
		{
		}

		public StandardTransferFunction (ValtaRa.Constants.TrFunTypes funType) : base (funType)
		{
		}

		public ValtaRa.Constants.TrFunTypes FunctionType
		{
			get { return _funType; }
			// Changing the type switches the formulas F, G and the slopes use without touching the
			// ranges.
			set { _funType = value; }
		}

		//-- Persistence -------------------------------------------------------

		internal StandardTransferFunction (System.Xml.XmlTextReader xmlRd) : base (xmlRd)
		{
		}

		internal override void WriteValues (System.Xml.XmlTextWriter xmlWr)
		{
			xmlWr.WriteStartElement (GetType ().Name.ToString ());
			base.WriteValues (xmlWr);
			xmlWr.WriteEndElement ();
		}
	}
}
