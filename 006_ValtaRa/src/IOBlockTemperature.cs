using System;
using System.Xml;

namespace ValtaRa
{
  /// <summary>
  /// RTD, TC temperature input (i.e. not from data base, from the cable hardware)
  /// </summary>
  [Serializable]
  public class IOBlockTemperature : IOBlock
  {
    /// <summary>
    /// Gets or sets the temp sensor.
    /// </summary>
    /// <value>
    /// The temp sensor.
    /// </value>
    public MeasSensor TempSensor;
    //...........................................................
    /// <summary>
    /// Gets or sets the port.
    /// </summary>
    /// <value>
    /// The port.
    /// </value>
    public int Port;
    //...........................................................
    /// <summary>
    /// Initializes a new instance of the <see cref="IOBlockTemperature"/> class.
    /// </summary>
    public IOBlockTemperature()
    {
    }
    //...........................................................
    /// <summary>
    /// Initializes a new instance of the <see cref="IOBlockTemperature"/> class.
    /// </summary>
    /// <param name="dbCode">The database code.</param>
    /// <param name="range">The range.</param>
    public IOBlockTemperature(int dbCode, Range range)
        : base(dbCode, range)
    {
    }

    //...........................................................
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
      sb.Append("  " + this.TempSensor);
      return sb.ToString();
    }

    //-(instance-application)----------------------------------------------------
    internal IOBlockTemperature(XmlTextReader xmlRd)
    {
      ReadValues(xmlRd);
    }
    //...........................................................
    protected override void ReadValues(XmlTextReader xmlRd)
    {
      base.ReadValues(xmlRd);
      // optional
      if (xmlRd.GetAttribute("Port") != null)
      {
        Port = XmlConvert.ToInt32(xmlRd.GetAttribute("Port"));
      }

      // The Port attribute must be read before this point, while the reader is still on the start
      // element.
      base.ReadElements(xmlRd);
      // The sensor class is chosen from the child element name. Unknown elements are skipped. With
      // several sensor elements, the last one wins; with none, TempSensor stays null.
      while (xmlRd.Read())
      {
        if (xmlRd.NodeType == XmlNodeType.Element)
        {
          if (xmlRd.Name == typeof(SensorRTD).Name)
          {
            TempSensor = new SensorRTD(xmlRd);
          }
          else if (xmlRd.Name == typeof(SensorTC).Name)
          {
            TempSensor = new SensorTC(xmlRd);
          }
          else if (xmlRd.Name == typeof(SensorPH).Name)
          {
            TempSensor = new SensorPH(xmlRd);
          }
          else if (xmlRd.Name == typeof(SensorCallendarVanDusen).Name)
          {
            TempSensor = new SensorCallendarVanDusen(xmlRd);
          }
        }
        else if (xmlRd.NodeType == XmlNodeType.EndElement && xmlRd.Name == this.GetType().Name)
        {
          break;
        }
      }
    }
    //...........................................................
    internal override void WriteValues(XmlTextWriter xmlWr)
    {
      // Named after the runtime type, matching the end-tag check in ReadValues. Port is always
      // written, so a reload sets it even when it is 0.
      xmlWr.WriteStartElement(this.GetType().Name.ToString());
      // Must come before base.WriteValues, since attributes cannot follow child content.
      xmlWr.WriteAttributeString("Port", this.Port.ToString());
      base.WriteValues(xmlWr);
      // A null sensor writes no child element, and on reload TempSensor stays null.
      if (TempSensor != null)
      {
        TempSensor.WriteValues(xmlWr);
      }

      xmlWr.WriteEndElement();
    }
  }
}
