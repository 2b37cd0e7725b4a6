/*
 * Switch-type transfer function with no numeric mapping, so callers must check the type before
 * calling F or G. Persists as an XML element named after its runtime class, wrapping the base
 * TrFunction values.
 */
using System;
using System.Xml;
using ValtaRa.Constants;

namespace ValtaRa
{
	[Serializable]
	public class SwitchTransferFunction : TrFunction
	{
		public SwitchTransferFunction () : base (TrFunTypes.Switch)
		{
		}

		/// <summary>
		/// This function is undefined
		/// </summary>
		public override double F (double x)
		{
			// Every evaluation throws, including for NaN or out-of-range input.
			throw new NotSupportedException ();
		}

		/// <summary>
		/// This function is undefined
		/// </summary>
		public override double G (double y)
		{
			throw new NotSupportedException ();
		}

		//-- Persistence -------------------------------------------------------

		internal SwitchTransferFunction (System.Xml.XmlTextReader xmlRd) : base (xmlRd)
		{
		}

		internal override void WriteValues (System.Xml.XmlTextWriter xmlWr)
		{
			// GetType() names the element, so a subclass is written under its own name.
			xmlWr.WriteStartElement (GetType ().Name.ToString ());
			base.WriteValues (xmlWr);
			xmlWr.WriteEndElement ();
		}
	}
}
