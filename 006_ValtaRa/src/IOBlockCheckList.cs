using System;
using System.Xml;

namespace ValtaRa
{
  /// <summary>
  /// Data HW input to checklist
  /// </summary>
  [Serializable]
  public class IOBlockCheckList : IOBlock
  {
    /// <summary>
    /// Initializes a new instance of the <see cref="IOBlockCheckList"/> class.
    /// </summary>
    public IOBlockCheckList()
    {
    }
    /// <summary>
    /// Initializes a new instance of the <see cref="IOBlockCheckList"/> class.
    /// </summary>
    /// <param name="dbCode">The database code.</param>
    /// <param name="range">The range.</param>
    public IOBlockCheckList(int dbCode, Range range)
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
      return base.ToString();
    }
    //-(instance-application)----------------------------------------------------
    internal IOBlockCheckList(XmlTextReader xmlRd)
    {
      // Reads only the base attributes and elements. This class has no data of its own.
      base.ReadValues(xmlRd);
      base.ReadElements(xmlRd);
    }
    //...........................................................
    internal override void WriteValues(XmlTextWriter xmlWr)
    {
      // The element is named after the runtime type; the content is entirely the base content.
      xmlWr.WriteStartElement(this.GetType().Name.ToString());
      base.WriteValues(xmlWr);
      xmlWr.WriteEndElement();
    }
  }
}
