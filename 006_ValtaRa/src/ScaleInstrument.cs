/*
 * Holds the setup of a weighing instrument with up to four scale divisions. Each division has an
 * actual value, a verification value and a lower threshold named Range0.
 * scaleIntervalForIndication picks the division whose threshold a reading exceeds and returns the
 * Resolution of a Value built from that division's actual value. ReadValues and WriteValues carry
 * every field as attributes of one XML element, so a written element reads back to the same
 * values.
 */
using System;
using System.Xml;
namespace ValtaRa
{
	[Serializable()]
	public class ScaleInstrument
	{
		/// <summary>
		/// Limits which thresholds scaleIntervalForIndication consults: division N's threshold is
		/// tested only when this count exceeds N-1. A count of 1 or less therefore always selects
		/// division 1.
		/// </summary>
		private int scaleDivisions;

		/// <summary>
		/// Stored and carried through XML alongside the actual divisions.
		/// </summary>
		private double verificationScaleDivision1;
		private double verificationScaleDivision2;
		private double verificationScaleDivision3;
		private double verificationScaleDivision4;

		/// <summary>
		/// The actual divisions are the values that scaleIntervalForIndication converts to a
		/// resolution.
		/// </summary>
		private double actualScaleDivision1;
		private double actualScaleDivision2;
		private double actualScaleDivision3;
		private double actualScaleDivision4;
		/// <summary>
		/// A reading strictly above the threshold for division N places it in division N. These
		/// fields start at 0.0, not NaN, so a threshold counts as set unless NaN is assigned to it
		/// or read from XML.
		/// </summary>
		private double scaleDivision1Range0;
		private double scaleDivision2Range0;
		private double scaleDivision3Range0;
		private double scaleDivision4Range0;

		public ScaleInstrument()
		{
		}

		public int ScaleDivisions
		{
			get{ return scaleDivisions;} set{ scaleDivisions = value;}
		}

		public double VerificationScaleDivision1
		{
			get{ return verificationScaleDivision1;} set{ verificationScaleDivision1 = value;}
		}

		public double VerificationScaleDivision2
		{
			get{ return verificationScaleDivision2;} set{ verificationScaleDivision2 = value;}
		}

		public double VerificationScaleDivision3
		{
			get{ return verificationScaleDivision3;} set{ verificationScaleDivision3 = value;}
		}

		public double VerificationScaleDivision4
		{
			get{ return verificationScaleDivision4;} set{ verificationScaleDivision4 = value;}
		}

		public double ActualScaleDivision1
		{
			get{ return actualScaleDivision1;} set{ actualScaleDivision1 = value;}
		}

		public double ActualScaleDivision2
		{
			get{ return actualScaleDivision2;} set{ actualScaleDivision2 = value;}
		}

		public double ActualScaleDivision3
		{
			get{ return actualScaleDivision3;} set{ actualScaleDivision3 = value;}
		}

		public double ActualScaleDivision4
		{
			get{ return actualScaleDivision4;} set{ actualScaleDivision4 = value;}
		}

		public double ScaleDivision1Range0
		{
			get{ return scaleDivision1Range0;} set{ scaleDivision1Range0 = value;}
		}

		public double ScaleDivision2Range0
		{
			get{ return scaleDivision2Range0;} set{ scaleDivision2Range0 = value;}
		}

		public double ScaleDivision3Range0
		{
			get{ return scaleDivision3Range0;} set{ scaleDivision3Range0 = value;}
		}

		public double ScaleDivision4Range0
		{
			get{ return scaleDivision4Range0;} set{ scaleDivision4Range0 = value;}
		}

		/// <summary>
		/// Tests divisions from highest to lowest and takes the first threshold the reading
		/// exceeds. Example: with ScaleDivisions 3 and thresholds of 10 for division 2 and 50 for
		/// division 3, a reading of 60 uses division 3 and 30 uses division 2. A reading of exactly
		/// 10 falls through to division 1.
		/// </summary>
		public int scaleIntervalForIndication(Value scaleIndication)
		{
			// double.Equals treats NaN as equal to NaN, unlike ==, so this test recognises a NaN
			// threshold and skips that division.
			if (ScaleDivisions > 3 &&
				!scaleDivision4Range0.Equals(double.NaN) &&
				scaleIndication.Reading > scaleDivision4Range0)
			{
				// The division's ToString text is parsed into a Value, and only that Value's
				// Resolution is returned, not the division itself.
				return new Value(actualScaleDivision4.ToString(), Value.UseAwayFromZeroRounding).Resolution;
			}
			else
				if (ScaleDivisions > 2 &&
					!scaleDivision3Range0.Equals(double.NaN) &&
					scaleIndication.Reading > scaleDivision3Range0)
			{
				return new Value(actualScaleDivision3.ToString(), Value.UseAwayFromZeroRounding).Resolution;
			}
			else
				if (ScaleDivisions > 1 &&
					!scaleDivision2Range0.Equals(double.NaN) &&
					scaleIndication.Reading > scaleDivision2Range0)
			{
				return new Value(actualScaleDivision2.ToString(), Value.UseAwayFromZeroRounding).Resolution;
			}
			else
			{
				// Used for readings at or below every active threshold, and whenever
				// ScaleDivisions is 1 or less.
				return new Value(actualScaleDivision1.ToString(), Value.UseAwayFromZeroRounding).Resolution;
			}
		}

		//***************************************
		public ScaleInstrument(XmlTextReader xmlRd)
		{
			// Reads only the attributes of the current element and leaves the reader where it is.
			ReadValues(xmlRd);
		}

		//***************************************
		/// <summary>
		/// Reads the attributes
		/// </summary>
		/// <param name="xmlRd">XMLTextReader positioned to Type Element</param>
		protected void ReadValues(XmlTextReader xmlRd)
		{
			if (xmlRd.GetAttribute("ScaleDivisions") != null)
			{
				scaleDivisions = XmlConvert.ToInt32(xmlRd.GetAttribute("ScaleDivisions"));
			}

			if (xmlRd.GetAttribute("ActualScaleDivision1") != null)
			{
				actualScaleDivision1 = XmlConvert.ToDouble(xmlRd.GetAttribute("ActualScaleDivision1"));
			}

			if (xmlRd.GetAttribute("ActualScaleDivision2") != null)
			{
				actualScaleDivision2 = XmlConvert.ToDouble(xmlRd.GetAttribute("ActualScaleDivision2"));
			}

			if (xmlRd.GetAttribute("ActualScaleDivision3") != null)
			{
				actualScaleDivision3 = XmlConvert.ToDouble(xmlRd.GetAttribute("ActualScaleDivision3"));
			}

			if (xmlRd.GetAttribute("ActualScaleDivision4") != null)
			{
				actualScaleDivision4 = XmlConvert.ToDouble(xmlRd.GetAttribute("ActualScaleDivision4"));
			}

			if (xmlRd.GetAttribute("VerificationScaleDivision1") != null)
			{
				verificationScaleDivision1 = XmlConvert.ToDouble(xmlRd.GetAttribute("VerificationScaleDivision1"));
			}

			if (xmlRd.GetAttribute("VerificationScaleDivision2") != null)
			{
				verificationScaleDivision2 = XmlConvert.ToDouble(xmlRd.GetAttribute("VerificationScaleDivision2"));
			}

			if (xmlRd.GetAttribute("VerificationScaleDivision3") != null)
			{
				verificationScaleDivision3 = XmlConvert.ToDouble(xmlRd.GetAttribute("VerificationScaleDivision3"));
			}

			if (xmlRd.GetAttribute("VerificationScaleDivision4") != null)
			{
				verificationScaleDivision4 = XmlConvert.ToDouble(xmlRd.GetAttribute("VerificationScaleDivision4"));
			}

			if (xmlRd.GetAttribute("ScaleDivision1Range0") != null)
			{
				// The thresholds are assigned through their properties rather than their fields,
				// but those properties only store the value, so the effect is the same.
				ScaleDivision1Range0 = XmlConvert.ToDouble(xmlRd.GetAttribute("ScaleDivision1Range0"));
			}

			if (xmlRd.GetAttribute("ScaleDivision2Range0") != null)
			{
				ScaleDivision2Range0 = XmlConvert.ToDouble(xmlRd.GetAttribute("ScaleDivision2Range0"));
			}

			if (xmlRd.GetAttribute("ScaleDivision3Range0") != null)
			{
				ScaleDivision3Range0 = XmlConvert.ToDouble(xmlRd.GetAttribute("ScaleDivision3Range0"));
			}

			if (xmlRd.GetAttribute("ScaleDivision4Range0") != null)
			{
				ScaleDivision4Range0 = XmlConvert.ToDouble(xmlRd.GetAttribute("ScaleDivision4Range0"));
			}


		}
		//***************************************
		/// <summary>
		/// Write the Xml comprising the attribute values and elements
		/// </summary>
		/// <param name="xmlWr">The xml to write to</param>
		internal void WriteValues(XmlTextWriter xmlWr)
		{
			// Root Element
			xmlWr.WriteStartElement(this.GetType().Name.ToString());

			// Attributes

			xmlWr.WriteAttributeString("ScaleDivisions", XmlConvert.ToString(scaleDivisions));
			// Writes every field under the name ReadValues reads, with NaN written as the text
			// NaN, so reading back a written element restores the same values.
			xmlWr.WriteAttributeString("ActualScaleDivision1", XmlConvert.ToString(actualScaleDivision1));
			xmlWr.WriteAttributeString("ActualScaleDivision2", XmlConvert.ToString(actualScaleDivision2));
			xmlWr.WriteAttributeString("ActualScaleDivision3", XmlConvert.ToString(actualScaleDivision3));
			xmlWr.WriteAttributeString("ActualScaleDivision4", XmlConvert.ToString(actualScaleDivision4));
			xmlWr.WriteAttributeString("VerificationScaleDivision1", XmlConvert.ToString(verificationScaleDivision1));
			xmlWr.WriteAttributeString("VerificationScaleDivision2", XmlConvert.ToString(verificationScaleDivision2));
			xmlWr.WriteAttributeString("VerificationScaleDivision3", XmlConvert.ToString(verificationScaleDivision3));
			xmlWr.WriteAttributeString("VerificationScaleDivision4", XmlConvert.ToString(verificationScaleDivision4));
			xmlWr.WriteAttributeString("ScaleDivision1Range0", XmlConvert.ToString(ScaleDivision1Range0));
			xmlWr.WriteAttributeString("ScaleDivision2Range0", XmlConvert.ToString(ScaleDivision2Range0));
			xmlWr.WriteAttributeString("ScaleDivision3Range0", XmlConvert.ToString(ScaleDivision3Range0));
			xmlWr.WriteAttributeString("ScaleDivision4Range0", XmlConvert.ToString(ScaleDivision4Range0));


			// End root element
			xmlWr.WriteEndElement();
		}



	}
}
