/*
 * Keeps an ordered list of calibration points and rescales them in place among three forms tracked
 * by the Standardization field: values in the quantity's own range, standardized fractions of that
 * range, and percent. The conversion methods rewrite the stored points, set the flag and return
 * the same list, so calls can be chained; ToPerCent runs ToStd and then StdToPerCent. The list
 * also writes itself to XML, and reads itself back, as an element named after its runtime type
 * with a Standardization attribute and one child element per point.
 */
using System;
using System.IO;
using System.Xml;
using System.Text;
using System.Collections;

using ValtaRa.Exceptions;
using ValtaRa;

namespace ValtaRa
{
  [Serializable()]
  public class CalnPointsList : CollectionBase, ICloneable
  {
    private const int defaultResolution = 2;
    public Constants.CalPointsStd Standardization;
    private const double floatMachine_epsilon = 5.960000E-8;


    public CalnPointsList()
    {
    }

    /// <summary>
    /// Copy constructor used by Clone: each source point is passed to the CalnPoint constructor, so
    /// the new list holds its own CalnPoint objects, not the source's.
    /// </summary>
    public CalnPointsList(CalnPointsList srceList)
    {
      Standardization = srceList.Standardization;
      foreach (CalnPoint pt in srceList)
        InnerList.Add(new CalnPoint(pt));
    }

    /// <summary>
    /// A null array gives an empty list that still carries std; otherwise each number becomes a
    /// point with defaultResolution, in array order.
    /// </summary>
    public CalnPointsList(double[] points, Constants.CalPointsStd std)
    {
      Standardization = std;
      if (points == null)
        return;
      for (int i = 0; i < points.Length; i++)
        Add(new CalnPoint(points[i], defaultResolution));
    }

    public CalnPoint this[int idx]
    {
      get
      {
        return (CalnPoint)InnerList[idx];
      }
      // Like Add and Insert, the setter stores a new CalnPoint built from the assigned one rather
      // than the assigned object itself.
      set
      {
        InnerList[idx] = new CalnPoint(value);
      }
    }

    public int Add(CalnPoint cpnt)
    {
      return InnerList.Add(new CalnPoint(cpnt));
    }

    /// <summary>
    /// The point comes first and the index second, the reverse of the InnerList call below.
    /// </summary>
    public void Insert(CalnPoint p, int index)
    {
      InnerList.Insert(index, new CalnPoint(p));
    }

    public void Remove(int index)
    {
      InnerList.RemoveAt(index);
    }

    public CalnPointsList ToSpan(Range rnge)
    {
      return ToSpan((double)rnge.Low, (double)rnge.High);
    }

    /// <summary>
    /// Maps standardized values back into the range: a percent list is first brought to
    /// STANDARDIZED, an UNDEFINED list throws, and a list already in SPANVALUES is returned
    /// unchanged, whatever range is passed.
    /// </summary>
    public CalnPointsList ToSpan(double rngeMin, double rngeMax)
    {
      if (Standardization == Constants.CalPointsStd.SPANVALUES)
        return this;
      if (Standardization == Constants.CalPointsStd.UNDEFINED)
        throw new Exception("Undefined calibration points!");
      if (Standardization == Constants.CalPointsStd.PERCENT)
        PerCentToStd();

      // The flag is set before the loop; the indexer reads and writes InnerList directly, so the
      // points are still the old values when they are read.
      Standardization = Constants.CalPointsStd.SPANVALUES;
      Value span = new Value(rngeMax - rngeMin, Value.UseAwayFromZeroRounding);
      Value min = new Value(rngeMin, Value.UseAwayFromZeroRounding);
      for (int i = 0; i < Count; i++)
      {
        int significantNumbers = 0;
        Value newVal;
        // A point with undefined resolution contributes 0, so Math.Min below gives the result at
        // most 0 significant numbers.
        if (this[i].Value.UndefinedResolution == false)
          significantNumbers = this[i].Value.SignificantNumbers;
        
        // Example with range 4..20: span is 16, so a standardized 0.25 becomes 4 + 0.25 * 16 = 8.
        newVal = min + this[i].Value * span;

        //
        // value with machine_epsilon and less dont round, keep it as an original value
        //
        if (newVal.RawReading != 0 && Math.Abs(newVal.RawReading) < floatMachine_epsilon)
          newVal = new Value(0.0, newVal.Resolution, Value.UseAwayFromZeroRounding);

        //
        // set significantnumber to the smallest value of one of the two values
        //
        newVal.SignificantNumbers = Math.Min(significantNumbers, newVal.SignificantNumbers);

        this[i] = new CalnPoint(this[i], newVal );
      }
      return this;
    }

    public CalnPointsList ToStd(Range qtyRnge)
    {
      return ToStd((double)qtyRnge.Low, (double)qtyRnge.High);
    }

    /// <summary>
    /// Inverse of ToSpan: span values become fractions of the range. A PERCENT list is converted
    /// with PerCentToStd, and the range is not used.
    /// </summary>
    public CalnPointsList ToStd(double rngeMin, double rngeMax)
    {
      if (Standardization == Constants.CalPointsStd.STANDARDIZED)
        return this;
      if (Standardization == Constants.CalPointsStd.PERCENT)
        return PerCentToStd();
      if (Standardization == Constants.CalPointsStd.UNDEFINED)
        throw new Exception("Undefined calibration points!");
      Standardization = Constants.CalPointsStd.STANDARDIZED;
      Value span = new Value(rngeMax - rngeMin, Value.UseAwayFromZeroRounding);
      Value min = new Value(rngeMin, Value.UseAwayFromZeroRounding);
      // When rngeMax equals rngeMin the division is skipped, so the points keep their values even
      // though the list is already marked STANDARDIZED.
      if (Math.Abs((double)span) > Double.Epsilon)
      {
        for (int i = 0; i < Count; i++)
        {
          int significantNumbers = 0;
          Value newVal;

          if (this[i].Value.UndefinedResolution == false)
            significantNumbers = this[i].Value.SignificantNumbers;
          // Example with range 4..20: (8 - 4) / 16 = 0.25.
          newVal = (this[i].Value - min) / span;
          // ToSpan keeps the smaller significant-number count, but this keeps the larger of the
          // original and the quotient.
          newVal.SignificantNumbers = Math.Max(significantNumbers, newVal.SignificantNumbers);
          this[i] = new CalnPoint(this[i], newVal );
        }
      }
      return this;
    }

    public CalnPointsList StdToPerCent()
    {
      if (Standardization == Constants.CalPointsStd.PERCENT)
        return this;
      // Only a STANDARDIZED list can be converted; span values must go through ToPerCent with a
      // range.
      if (Standardization != Constants.CalPointsStd.STANDARDIZED)
        throw new Exception("Illegal conversion: StdToPerCent!");
      Standardization = Constants.CalPointsStd.PERCENT;
      for (int i = 0; i < Count; i++)
				this[i] = new CalnPoint(this[i], new Value(100.0, Value.UseAwayFromZeroRounding) * this[i].Value);
      return this;
    }

    public CalnPointsList PerCentToStd()
    {
      if (Standardization == Constants.CalPointsStd.STANDARDIZED)
        return this;
      // Only a PERCENT list can be converted; anything else except STANDARDIZED throws.
      if (Standardization != Constants.CalPointsStd.PERCENT)
        throw new Exception("Illegal conversion: PerCentToStd!");
      Standardization = Constants.CalPointsStd.STANDARDIZED;
      for (int i = 0; i < Count; i++)
				this[i] = new CalnPoint(this[i], new Value(0.01, Value.UseAwayFromZeroRounding) * this[i].Value);
      return this;
    }

    public CalnPointsList ToPerCent(Range rnge)
    {
      if (Standardization == Constants.CalPointsStd.PERCENT)
        return this;
      // Span values need the range to reach the standardized form before scaling by 100.
      return ToStd(rnge).StdToPerCent();
    }

    public CalnPointsList ToPerCent(double rngeMin, double rngeMax)
    {
      if (Standardization == Constants.CalPointsStd.PERCENT)
        return this;
      return ToStd(rngeMin, rngeMax).StdToPerCent();
    }

    /// <summary>
    /// Applies TrFunction.Pow2N to each raw reading and leaves the Standardization flag unchanged.
    /// </summary>
    public CalnPointsList ToTrFunction(Constants.TrFunTypes funType)
    {
      for (int i = 0; i < Count; i++)
      {
        CalnPoint p = this[i];
        Value v = new Value(TrFunction.Pow2N(p.Value.RawReading, funType), Value.UseAwayFromZeroRounding);
        Value vOrig = this[i].Value;

        // A zero original cannot be a divisor, so the result is stored directly with the
        // original's significant numbers.
        if ((double)vOrig == 0d)
        {
          v.SignificantNumbers = vOrig.SignificantNumbers;
          this[i] = new CalnPoint(this[i], v);
        }
        else
        {
          // Numerically vOrig * (v / vOrig) equals v, but the stored result is built by Value
          // arithmetic with the original operand rather than from v alone.
          v = v / vOrig;
          this[i] = new CalnPoint(this[i], vOrig * v);
        }
      }

      return this;
    }

    /// <summary>
    /// Same procedure as ToTrFunction, using TrFunction.PowN2, the inverse transfer function.
    /// </summary>
    public CalnPointsList ToInvTrFunction(Constants.TrFunTypes funType)
    {
      for (int i = 0; i < Count; i++)
      {
        CalnPoint p = this[i];
        Value v = new Value(TrFunction.PowN2(p.Value.RawReading, funType), Value.UseAwayFromZeroRounding);
        Value vOrig = this[i].Value;

        if ((double)vOrig == 0d)
        {
          v.SignificantNumbers = vOrig.SignificantNumbers;
          this[i] = new CalnPoint(this[i], v);
        }
        else
        {
          v = v / vOrig;
          this[i] = new CalnPoint(this[i], vOrig * v);
        }
      }

      return this;
    }

    public double[] ToArray()
    {
      double[] rslt = new double[this.Count];
      for (int i = 0; i < this.Count; i++)
        rslt[i] = (double)this[i].Value;
      return rslt;
    }

    public override string ToString()
    {
      StringBuilder sb = new StringBuilder();
      foreach (CalnPoint pt in this)
        sb.AppendFormat("{0}\n", pt.ToString());
      return sb.ToString();
    }

    /// <summary>
    /// Lists are equal when they have the same count and Standardization and their points are equal
    /// in order, compared with CalnPoint.Equals.
    /// </summary>
    public override bool Equals(object obj)
    {
      if (!(obj is CalnPointsList))
        return false;
      if (((CalnPointsList)obj).Count != Count)
        return false;
      if (((CalnPointsList)obj).Standardization != Standardization)
        return false;
      for (int i = 0; i < ((CalnPointsList)obj).Count; i++)
        if (!((CalnPointsList)obj)[i].Equals(this[i]))
          return false;
      return true;
    }

    public override int GetHashCode()
    {
      return base.GetHashCode();
    }

    public virtual object Clone()
    {
      return new CalnPointsList(this);
    }


    // ------------------------------ File access ------------------------------------

		public CalnPointsList(XmlTextReader xmlRd)
		{
			ReadValues(xmlRd);
		}

		/// <summary>
		/// The reader must be on the list element, since Standardization is read from its
		/// attributes first; the loop then adds each CalnPoint child, ignores other elements and
		/// stops at the end tag that carries this runtime type's name.
		/// </summary>
		internal void ReadValues(XmlTextReader xmlRd)
		{
			this.Standardization = (Constants.CalPointsStd)CFHelpers.ParseEnum(typeof(Constants.CalPointsStd), xmlRd.GetAttribute("Standardization"));

			while (xmlRd.Read())
			{
				if (xmlRd.NodeType == XmlNodeType.Element)
				{
					if (xmlRd.Name == typeof(CalnPoint).Name)
					{
						CalnPoint calnpt = new CalnPoint(xmlRd);
						Add(calnpt);
					}
				}
				else
				{
					if (xmlRd.NodeType == XmlNodeType.EndElement)
					{
						if (xmlRd.Name == this.GetType().Name)
							break;
					}
				}
			}
		}

    /// <summary>
    /// The element name comes from the runtime type, matching the end-tag name that ReadValues
    /// looks for.
    /// </summary>
    internal void WriteValues(XmlTextWriter xmlWr)
    {
      xmlWr.WriteStartElement(this.GetType().Name.ToString());
      xmlWr.WriteAttributeString("Standardization", this.Standardization.ToString());

      foreach (CalnPoint calnpt in this.InnerList)
				calnpt.WriteValues(xmlWr);

      // A full end tag is always written, even for an empty list, so ReadValues finds an
      // EndElement to stop at.
      xmlWr.WriteFullEndElement();
    }

    /// <summary>
    /// Any failure while writing is wrapped in XmlSerializationException, with the original as the
    /// inner exception.
    /// </summary>
    public string GetXml()
    {
      try
      {
        StringWriter sw = new StringWriter();
        XmlTextWriter xmlWr = new XmlTextWriter(sw);
        XmlHelpers.InitializeXmlTextWriter(xmlWr);
        WriteValues(xmlWr);
        xmlWr.Close();

        return sw.ToString();
      }
      catch (Exception ex)
      {
        throw new XmlSerializationException("Xml serialization failed.", ex);
      }
    }

    public static CalnPointsList CreateNewFromXML(string sXML)
    {
      try
      {
        StringReader sr = new StringReader(sXML);
        XmlTextReader xmlRd = new XmlTextReader(sr);
        // Skips the XML declaration and whitespace so the reader sits on the root element, as
        // ReadValues requires.
        xmlRd.MoveToContent();
        CalnPointsList clL = new CalnPointsList(xmlRd);
        xmlRd.Close();
        sr.Close();
        return clL;
      }
      catch (Exception ex)
      {
        throw new XmlSerializationException("Xml deserialization failed.", ex);
      }
    }
  }
}
