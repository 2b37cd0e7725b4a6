using System;
using System.Xml;

namespace ValtaRa
{
  /// <summary>
  /// HW Electrical input (i.e. not from data base, from the cable hardware)
  /// </summary>
  [Serializable]
  public class IOBlockElectrical : IOBlock
  {
    /// <summary>
    /// Gets or sets the wires nbr.
    /// </summary>
    /// <value>
    /// The wires nbr.
    /// </value>
    public int WiresNbr;
    //...........................................................
    /// <summary>
    /// Gets or sets the wave form.
    /// </summary>
    /// <value>
    /// The wave form.
    /// </value>
    public Constants.WaveFormTypes WaveForm;
    //...........................................................
    /// <summary>
    /// Gets or sets the frequency duty cycle.
    /// </summary>
    /// <value>
    /// The frequency duty cycle.
    /// </value>
    public int FrequencyDutyCycle;
    /// <summary>
    /// Gets or sets the port.
    /// </summary>
    /// <value>
    /// The port.
    /// </value>
    public int Port;
    /// <summary>
    /// Gets or sets the type of the contact.
    /// </summary>
    /// <value>
    /// The type of the contact.
    /// </value>
    public Constants.ContactTypes ContactType;
    /// <summary>
    /// Gets or sets the amplitude.
    /// </summary>
    /// <value>
    /// The amplitude.
    /// </value>
    public QuantityValue Amplitude
    {
      get
      {
        return _amplitude;
      }

      set
      {
        _amplitude = value;
      }
    }
    //...........................................................
    /// <summary>
    /// Gets or sets the trigger level.
    /// </summary>
    /// <value>
    /// The trigger level.
    /// </value>
    public QuantityValue TriggerLevel
    {
      get
      {
        return _triggerLevel;
      }

      set
      {
        _triggerLevel = value;
      }
    }
    //...........................................................
    private QuantityValue _amplitude;
    private QuantityValue _triggerLevel;
    /// <summary>
    /// Initializes a new instance of the <see cref="IOBlockElectrical"/> class.
    /// </summary>
    public IOBlockElectrical()
    {
    }
    //...........................................................
    /// <summary>
    /// Initializes a new instance of the <see cref="IOBlockElectrical"/> class.
    /// </summary>
    /// <param name="dbCode">The database code.</param>
    /// <param name="range">The range.</param>
    public IOBlockElectrical(int dbCode, Range range)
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
      // Right-aligned in a 5-character column.
      sb.AppendFormat("{0,  5}", WiresNbr);
      sb.AppendFormat("{0,  5}", WaveForm);
      sb.Append("  " + this.Amplitude);
      sb.Append("  " + this.TriggerLevel);
      return sb.ToString();
    }
    //-(instance-application)----------------------------------------------------
    internal IOBlockElectrical(XmlTextReader xmlRd)
    {
      // ReadValues is virtual, so a derived type's override runs here, before that type's own
      // constructor body.
      ReadValues(xmlRd);
    }
    //...........................................................
    protected override void ReadValues(XmlTextReader xmlRd)
    {
      // Base attributes are read first. All attributes, here and in the base, must be read while
      // the reader is still on this start element, because the Read loop below moves it off.
      base.ReadValues(xmlRd);
      // reads attributes
      WiresNbr = XmlConvert.ToInt32(xmlRd.GetAttribute("WiresNbr"));
      // WiresNbr and WaveForm are required. XmlConvert.ToInt32 throws on a missing attribute,
      // while the three attributes below keep their defaults when absent.
      WaveForm = (Constants.WaveFormTypes)CFHelpers.ParseEnum(typeof(Constants.WaveFormTypes), xmlRd.GetAttribute("WaveForm"));
      // optional
      if (xmlRd.GetAttribute("FrequencyDutyCycle") != null)
      {
        FrequencyDutyCycle = XmlConvert.ToInt32(xmlRd.GetAttribute("FrequencyDutyCycle"));
      }

      // optional
      if (xmlRd.GetAttribute("Port") != null)
      {
        Port = XmlConvert.ToInt32(xmlRd.GetAttribute("Port"));
      }

      // optional
      if (xmlRd.GetAttribute("ContactType") != null)
      {
        ContactType = (Constants.ContactTypes)CFHelpers.ParseEnum(typeof(Constants.ContactTypes), xmlRd.GetAttribute("ContactType"));
      }

      base.ReadElements(xmlRd);
      // Reads child nodes up to this element's own end tag. Only QuantityValue elements are used;
      // everything else is skipped. If that end tag never appears, the loop stops at the end of
      // the document.
      while (xmlRd.Read())
      {
        if (xmlRd.NodeType == XmlNodeType.Element)
        {
          if (xmlRd.Name == typeof(QuantityValue).Name)
          {
            ReadEitherAmplOrTriggLevel(xmlRd);
          }
        }
        else if (xmlRd.NodeType == XmlNodeType.EndElement && xmlRd.Name == this.GetType().Name)
        {
          // Stops on this block's end tag, so the caller continues after it.
          break;
        }
      }

      // Infers a contact type only when the file gave none (or gave Null), only for the listed
      // unit codes, and only for measured signals. Every other case is left as Null.
      if (ContactType == Constants.ContactTypes.Undefined)
      {
        if (this.Unit.UnitCode == (int)Constants.Units.HZ ||
             this.Unit.UnitCode == (int)Constants.Units.KHZ ||
             this.Unit.UnitCode == (int)Constants.Units.MHZ ||
             this.Unit.UnitCode == (int)Constants.Units.ONE_PER_HZ ||
             this.Unit.UnitCode == (int)Constants.Units.ONE_PER_KHZ ||
             this.Unit.UnitCode == (int)Constants.Units.ONE_PER_MHZ)
        {
          //it should be measured signal or nothing
          if (DataIOMethod == Constants.IOMethods.MEASURED)
          {
            // A measured signal with no TriggerLevel element is taken as a dry contact; one with a
            // trigger level is taken as a wet contact.
            if (TriggerLevel == null)
            {
              ContactType = Constants.ContactTypes.DryContactLow;
            }
            else
            {
              ContactType = Constants.ContactTypes.WetContact;
            }
          }
        }
      }
    }
    //...........................................................
    private void ReadEitherAmplOrTriggLevel(XmlTextReader xmlRd)
    {
      // The Purpose attribute tells the two QuantityValue children apart. Any other value is
      // ignored, and a repeated purpose keeps the last one read.
      if (xmlRd.GetAttribute("Purpose") == "Amplitude")
      {
        this.Amplitude = new QuantityValue(xmlRd, "Amplitude");
      }
      else if (xmlRd.GetAttribute("Purpose") == "TriggerLevel")
      {
        this.TriggerLevel = new QuantityValue(xmlRd, "TriggerLevel");
      }
    }
    //...........................................................
    internal override void WriteValues(XmlTextWriter xmlWr)
    {
      // The element is named after the runtime type, which matches the end-tag check in
      // ReadValues.
      xmlWr.WriteStartElement(this.GetType().Name.ToString());
      // write attributes
      xmlWr.WriteAttributeString("WiresNbr", XmlConvert.ToString(WiresNbr));
      xmlWr.WriteAttributeString("WaveForm", WaveForm.ToString());
      xmlWr.WriteAttributeString("FrequencyDutyCycle", XmlConvert.ToString(FrequencyDutyCycle));
      xmlWr.WriteAttributeString("Port", this.Port.ToString());
      xmlWr.WriteAttributeString("ContactType", this.ContactType.ToString());

      base.WriteValues(xmlWr);
      if (Amplitude != null)
      {
        // Purpose is set on the held object just before writing, so the reader can route it back
        // to Amplitude.
        Amplitude.Purpose = "Amplitude";
        Amplitude.WriteValues(xmlWr);
      }

      if (TriggerLevel != null)
      {
        TriggerLevel.Purpose = "TriggerLevel";
        TriggerLevel.WriteValues(xmlWr);
      }

      xmlWr.WriteEndElement();
    }
  }
}
