/*
 * Groups four uncertainty Values for an input or output of a calibration repeat, each starting as
 * NaN until set. The owner assigns Purpose before WriteValues and reads it back to pick the field,
 * so this class only stores it.
 */
using System.Xml;

namespace ValtaRa
{
	/// <summary>
	/// Holds up to four uncertainty values of an input or output
	/// </summary>
	[System.Serializable]
	public class UncertaintyVariable
	{
		internal string Purpose = null;
		public Value Uncertainty1 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
		public Value Uncertainty2 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
		public Value Uncertainty3 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
		public Value Uncertainty4 = new Value(double.NaN, Value.UseAwayFromZeroRounding);
		

		public UncertaintyVariable()
		{
		}

		/// <summary>
		/// Copy constructor
		/// </summary>
		/// <param name="uv"></param>
		public UncertaintyVariable(UncertaintyVariable uv)
		{
			// Purpose is not copied; the copy keeps null until its owner sets it.
			Uncertainty1 = uv.Uncertainty1;
			Uncertainty2 = uv.Uncertainty2;
			Uncertainty3 = uv.Uncertainty3;
			Uncertainty4 = uv.Uncertainty4;
		}

		internal UncertaintyVariable(XmlTextReader xmlRd, string purpose)
		{
			this.Purpose = purpose;
			// Four Value objects are built in order from the same reader.
			Uncertainty1 = new Value(xmlRd);
			Uncertainty2 = new Value(xmlRd);
			Uncertainty3 = new Value(xmlRd);
			Uncertainty4 = new Value(xmlRd);
		}

		internal void WriteValues(XmlTextWriter xmlWr)
		{
			xmlWr.WriteStartElement(GetType().Name); // <UncertaintyVariable
			// attributes
			xmlWr.WriteAttributeString("Uncertainty1", XmlConvert.ToString((double)Uncertainty1));
			xmlWr.WriteAttributeString("Uncertainty2", XmlConvert.ToString((double)Uncertainty2));
			xmlWr.WriteAttributeString("Uncertainty3", XmlConvert.ToString((double)Uncertainty3));
			xmlWr.WriteAttributeString("Uncertainty4", XmlConvert.ToString((double)Uncertainty4));
			xmlWr.WriteEndElement();
		}
	}
}
