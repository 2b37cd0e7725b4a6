using System;
using System.Xml;

namespace ValtaRa
{
  /// <summary>
  /// Data for digital input/output
  /// </summary>
  [Serializable]
  public class IOBlockDigital : IOBlock
  {
    /// <summary>
    /// Gets or sets the digital instrument data.
    /// </summary>
    /// <value>
    /// The digital instrument data.
    /// </value>
    public long DigitalInstrumentData;
    /// <summary>
    /// Gets or sets the index of the digital variable.
    /// </summary>
    /// <value>
    /// The index of the digital variable.
    /// </value>
    public int DigitalVariableIndex;

    /// <summary>
    /// Initializes a new instance of the <see cref="IOBlockDigital"/> class.
    /// </summary>
    public IOBlockDigital()
    {
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="IOBlockDigital"/> class.
    /// </summary>
    /// <param name="dbCode">The database code.</param>
    /// <param name="range">The range.</param>
    public IOBlockDigital(int dbCode, Range range)
        : base(dbCode, range)
    {
    }
    /// <summary>
    /// Returns a <see cref="System.String" /> that represents this instance.
    /// </summary>
    /// <returns>
    /// A <see cref="System.String" /> that represents this instance.
    /// </returns>
    public override String ToString()
    {
      System.Text.StringBuilder sb = new System.Text.StringBuilder();
      sb.Append(base.ToString());
      return sb.ToString();
    }
    //-(instance-application)----------------------------------------------------
    internal IOBlockDigital(XmlTextReader xmlRd)
    {
      // Reads only base content, with no Read loop of its own. DigitalInstrumentData and
      // DigitalVariableIndex keep their defaults.
      base.ReadValues(xmlRd);
      base.ReadElements(xmlRd);
    }
    //...........................................................
    internal override void WriteValues(XmlTextWriter xmlWr)
    {
      // The element is named after the runtime type, so a derived type writes its own name.
      xmlWr.WriteStartElement(this.GetType().Name.ToString());
      // Base content only; the two fields of this class are not written as attributes.
      base.WriteValues(xmlWr);
      xmlWr.WriteEndElement();
    }
  }
}
