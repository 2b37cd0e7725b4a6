/*
 * A value type that pairs a Value with an error-calculation flag, two doubles, a remark, three
 * free-text strings and a repeat type. Points are built from a number, a Value or another point,
 * or read from XML, and GetXml writes them back through WriteValues. Equality compares the Value,
 * its resolution and most other fields, and implicit conversions let a point and a Value stand in
 * for each other.
 */
using System;
using System.Xml;

namespace ValtaRa
{
	[Serializable]
	public struct CalnPoint
	{
		public Value Value;
		public bool InErrCalcn;
		public double MaxDeviation;
		public double ReqStability;
		public string Remark;
		public string UsrDefValue1;
		public string UsrDefValue2;
		public string UsrDefValue3;
		public Constants.RepeatTypes RepeatType;

		/// <summary>
		/// Each constructor that takes no other point sets the same defaults: included in error
		/// calculation, zero deviation and stability, empty strings and an Undefined repeat type.
		/// </summary>
		public CalnPoint(double x)
		{
			Value = new Value(x, Value.UseAwayFromZeroRounding);
			InErrCalcn = true;
			MaxDeviation = 0;
			ReqStability = 0;
			Remark = "";
			UsrDefValue1 = "";
			UsrDefValue2 = "";
			UsrDefValue3 = "";
			RepeatType = Constants.RepeatTypes.Undefined;
		}
		
		public CalnPoint(Value x)
		{
			Value = x;
			InErrCalcn = true;
			MaxDeviation = 0;
			ReqStability = 0;
			Remark = "";
			UsrDefValue1 = "";
			UsrDefValue2 = "";
			UsrDefValue3 = "";
			RepeatType = Constants.RepeatTypes.Undefined;
		}

		public CalnPoint(double x, int resolution)
		{
			Value = new Value(x, resolution, Value.UseAwayFromZeroRounding);
			InErrCalcn = true;
			MaxDeviation = 0;
			ReqStability = 0;
			Remark = "";
			UsrDefValue1 = "";
			UsrDefValue2 = "";
			UsrDefValue3 = "";
			RepeatType = Constants.RepeatTypes.Undefined;
		}

		/// <summary>
		/// Strings are duplicated through Copy, and Value is assigned as it stands.
		/// </summary>
		public CalnPoint(CalnPoint p)
		{
			Value = p.Value;
			InErrCalcn = p.InErrCalcn;
			MaxDeviation = p.MaxDeviation;
			ReqStability = p.ReqStability;
			Remark = Copy(p.Remark);
			UsrDefValue1 = Copy(p.UsrDefValue1);
			UsrDefValue2 = Copy(p.UsrDefValue2);
			UsrDefValue3 = Copy(p.UsrDefValue3);
			RepeatType = p.RepeatType;
		}

		/// <summary>
		/// Takes every setting from p but replaces its Value, so a point can be moved to a new
		/// value while keeping its remark and limits.
		/// </summary>
		public CalnPoint(CalnPoint p, Value val)
		{
			Value = val;
			InErrCalcn = p.InErrCalcn;
			MaxDeviation = p.MaxDeviation;
			ReqStability = p.ReqStability;
			Remark = Copy(p.Remark);
			UsrDefValue1 = Copy(p.UsrDefValue1);
			UsrDefValue2 = Copy(p.UsrDefValue2);
			UsrDefValue3 = Copy(p.UsrDefValue3);
			RepeatType = p.RepeatType;
		}

		/// <summary>
		/// Guards against null because string.Copy throws on a null argument; a null field stays
		/// null in the copy.
		/// </summary>
		private static string Copy(string text)
		{
			if (text == null) {
				return null;
			}
			return string.Copy(text);
		}

		public override string ToString() {
			return Value.ToString();
		}

		/// <summary>
		/// The three UsrDefValue strings are not compared, so two points that differ only there are
		/// equal.
		/// </summary>
		public override bool Equals(object obj) 
		{
			if (obj is CalnPoint == false)
				return false;
			if (Value != ((CalnPoint)obj).Value){
				return false;
			}
			// Resolution is checked apart from the Value comparison above, so two Values that pass
			// it but carry different resolutions still make the points unequal.
			int localResolution = Value.Resolution;
			CalnPoint pt = (CalnPoint)obj;
			if (localResolution != pt.Value.Resolution){
				return false;
			}
			if (InErrCalcn != ((CalnPoint)obj).InErrCalcn)
				return false;
			if (MaxDeviation != ((CalnPoint)obj).MaxDeviation)
				return false;
			if (ReqStability != ((CalnPoint)obj).ReqStability)
				return false;
			if (Remark != ((CalnPoint)obj).Remark)
				return false;
			if (RepeatType != ((CalnPoint)obj).RepeatType)
				return false;
			return true;
		}

		public override int GetHashCode() 
		{
			return base.GetHashCode ();
		}

		/// <summary>
		/// Both operators go through Equals, so they follow the same field rules, including the
		/// skipped user-defined strings.
		/// </summary>
		public static bool operator ==(CalnPoint p1, CalnPoint p2)
		{
			return p1.Equals(p2);
		}
		public static bool operator !=(CalnPoint p1, CalnPoint p2)
		{
			return !p1.Equals(p2);
		}

		/// <summary>
		/// A bare Value becomes a point with the defaults of the CalnPoint(Value) constructor.
		/// </summary>
		public static implicit operator CalnPoint(Value m)
		{
			return new CalnPoint(m);
		}

		public static implicit operator Value(CalnPoint m)
		{
			return m.Value;
		}

		#region --- XML Serialization ---
		/// <summary>
		/// The reader must sit on the point's own element, since attributes are read first; a
		/// missing string attribute leaves its field null.
		/// </summary>
		public CalnPoint(XmlTextReader xmlRd)
		{
			InErrCalcn = XmlConvert.ToBoolean(xmlRd.GetAttribute("InErrCalcn"));
			MaxDeviation = XmlConvert.ToDouble(xmlRd.GetAttribute("MaxDeviation"));
			ReqStability = XmlConvert.ToDouble(xmlRd.GetAttribute("ReqStability"));
			Remark = xmlRd.GetAttribute("Remark");
			UsrDefValue1 = xmlRd.GetAttribute("UsrDefValue1");
			UsrDefValue2 = xmlRd.GetAttribute("UsrDefValue2");
			UsrDefValue3 = xmlRd.GetAttribute("UsrDefValue3");
			//A9127: to avoid version mismatch runtime problems
			if(xmlRd.GetAttribute("RepeatType") != null) {
				RepeatType = (Constants.RepeatTypes)CFHelpers.ParseEnum(typeof(Constants.RepeatTypes), xmlRd.GetAttribute("RepeatType"));
			}
			else {
				RepeatType = Constants.RepeatTypes.Linearity;
			}

			// Attributes must be read before this move, because after it the reader is on the
			// nested Value element.
			XmlHelpers.MoveToNext(xmlRd, typeof(Value));
			Value = new Value(xmlRd);
		}

		internal void WriteValues(XmlTextWriter xmlWr)
		{
			// Attributes go out before Value.WriteValues, since XML attributes must precede any
			// child element.
			xmlWr.WriteStartElement(GetType().Name.ToString());
			xmlWr.WriteAttributeString("InErrCalcn", XmlConvert.ToString(InErrCalcn));
			xmlWr.WriteAttributeString("MaxDeviation", XmlConvert.ToString(MaxDeviation));
			xmlWr.WriteAttributeString("ReqStability", XmlConvert.ToString(ReqStability));
			xmlWr.WriteAttributeString("Remark", Remark);
			xmlWr.WriteAttributeString("UsrDefValue1", UsrDefValue1);
			xmlWr.WriteAttributeString("UsrDefValue2", UsrDefValue2);
			xmlWr.WriteAttributeString("UsrDefValue3", UsrDefValue3);
			xmlWr.WriteAttributeString("RepeatType", RepeatType.ToString());
			Value.WriteValues(xmlWr);
			xmlWr.WriteEndElement();
		}

		public string GetXml()
		{
			try
			{
				System.IO.StringWriter stringWr = new System.IO.StringWriter();
				XmlTextWriter xmlWr = new XmlTextWriter(stringWr);
				XmlHelpers.InitializeXmlTextWriter(xmlWr);
				WriteValues(xmlWr);
				// Close flushes the writer, so the string read next holds the whole document.
				xmlWr.Close();
				return stringWr.ToString();
			}
			catch(Exception e)
			{
				// Any failure, from the writer or from Value, reaches the caller as one exception
				// type with the cause kept inside.
				throw new Exceptions.XmlSerializationException("Xml serialization failed.", e);
			}
		}

		#endregion --- XML Serialization ---
	}
}
