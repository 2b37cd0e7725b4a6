/*
 * Holds a calibration procedure's settings and its calibration points, keeping the points in a
 * stored form and handing them out converted to the plan's scale. The CalnPoints setter copies
 * incoming points and normalizes them with ToStd against the output or input range that
 * CalnPointsRef selects. The getter copies the stored list and converts it back with ToSpan or
 * ToPerCent, according to Scalability and Scale. ReadValues and WriteValues round-trip the same
 * fields through XML in matching order.
 */
using System;
using System.Xml;
using ValtaRa.Constants;

namespace ValtaRa
  {
  [Serializable]
  public class CalnProcedureXmtr : CalnProcedure
    {

    #region Member Variables
    private CalnPointsList _calnPoints;
    public Constants.ScalabilityModes
               Scalability;
    public Constants.CalnPlanScales
               Scale;
    public TimeInterval
               DelayTime;
    public Constants.RdngAccModes
               RdnAcc;
    public Constants.PntAdvModes
               PntAdv;
    #endregion

    #region Public Constructor
    public CalnProcedureXmtr()
      : base()
      {
      // With no scalability given, the list starts as UNDEFINED, a standardization that the
      // CalnPoints setter would reject if it were passed back in.
      _calnPoints = new CalnPointsList(null, Constants.CalPointsStd.UNDEFINED);
      }

    public CalnProcedureXmtr(InstrumentFunction insFun,int dbCode,string name,
                             Constants.ScalabilityModes Scalability)
      : base(insFun,dbCode,name)
      {
      this.Scalability = Scalability;
      // Fixed procedures keep their points as SPANVALUES and scalable ones as STANDARDIZED; for
      // example, Scalability Fixed gives an empty SPANVALUES list.
      if (Scalability == ScalabilityModes.Fixed)
        _calnPoints = new CalnPointsList(null, Constants.CalPointsStd.SPANVALUES);
      else
        _calnPoints = new CalnPointsList(null, Constants.CalPointsStd.STANDARDIZED);
      }
    #endregion

    #region Public Properties
    public CalnPointsList CalnPoints
      {
      get
        {
        // Always return a copy of the calibration points.
        CalnPointsList CalnPoints = new CalnPointsList(_calnPoints);
        if (CalnPoints != null && CalnPoints.Count > 0)
          {
          // Scalable or Fixed with RangeUnits goes through ToSpan, and Fixed with PercentOfSpan
          // goes through ToPerCent; every other pairing returns the copy unconverted.
          switch (Scalability)
            {
            case ScalabilityModes.Scalable:
              if (this.Scale == CalnPlanScales.RangeUnits)
                {
                // The output range is used when CalnPointsRef is Output, and the input range in
                // every other case.
                CalnPoints.ToSpan(CalnPointsRef == EntityRoles.Output ?
                                   _insFun.Output.Range : _insFun.Input.Range);
                }
              break;
            case ScalabilityModes.Fixed:
              if (this.Scale == CalnPlanScales.PercentOfSpan)
                {
                CalnPoints.ToPerCent(CalnPointsRef == EntityRoles.Output ?
                                     _insFun.Output.Range : _insFun.Input.Range);
                }
              else if (this.Scale == CalnPlanScales.RangeUnits)
                {
                CalnPoints.ToSpan(CalnPointsRef == EntityRoles.Output ?
                                   _insFun.Output.Range : _insFun.Input.Range);
                }
              break;
            default:
              break;
            }
          }
        return CalnPoints;
        }
      set
        {
        // An UNDEFINED list is refused before copying, so nothing with that standardization is
        // stored through this setter.
        if (value.Standardization == CalPointsStd.UNDEFINED)
          throw new Exception("Undefined calibration points!");
        _calnPoints = new CalnPointsList(value);
        // Points are normalized against the same range the getter later converts back from, so a
        // set followed by a get yields them in the plan's scale.
        _calnPoints.ToStd(CalnPointsRef == EntityRoles.Output ?
                          _insFun.Output.Range : _insFun.Input.Range);
        }
      } // end of CalnPoints get/set
    #endregion

    #region Public Methods
    public int AddCalnPnt(CalnPoint cp)
      {
      // Adds straight to the stored list without the ToStd conversion that the setter applies.
      return _calnPoints.Add(cp);
      }
    #endregion

    #region Object Methods
    public override int GetHashCode()
      {
      return base.GetHashCode();
      }
    public override bool Equals(object obj)
      {
      // Only another CalnProcedureXmtr can be equal, and then the base comparison decides; hashing
      // stays with the base to agree with this.
      return (obj is CalnProcedureXmtr) ?
              base.Equals(obj) : false;
      }
    #endregion

    #region XmlIo Methods
    /// <summary>
    /// Fields missing from the XML keep their defaults, and _calnPoints stays null if no
    /// CalnPointsList element appears.
    /// </summary>
    public CalnProcedureXmtr(XmlTextReader xmlRd) 
      {
      ReadValues(xmlRd);
      }
    protected override void ReadValues(XmlTextReader xmlRd) 
      {
      base.ReadValues(xmlRd);
      // Attributes are read while the reader is still on the start element, before any child read
      // moves it.
      Scalability = (Constants.ScalabilityModes) CFHelpers.ParseEnum(typeof(Constants.ScalabilityModes), xmlRd.GetAttribute("Scalability"));
      Scale = (Constants.CalnPlanScales) CFHelpers.ParseEnum(typeof(Constants.CalnPlanScales), xmlRd.GetAttribute("Scale"));
      RdnAcc = (Constants.RdngAccModes) CFHelpers.ParseEnum(typeof(Constants.RdngAccModes), xmlRd.GetAttribute("RdnAcc"));
      PntAdv = (Constants.PntAdvModes) CFHelpers.ParseEnum(typeof(Constants.PntAdvModes), xmlRd.GetAttribute("PntAdv"));
      ReadStaticElements(xmlRd);

      // DelayTime is taken from the first TimeInterval element after the static elements.
      XmlHelpers.MoveToNext(xmlRd, typeof(TimeInterval));
      DelayTime = new TimeInterval(xmlRd);

      while(xmlRd.Read())
        {
        if(xmlRd.NodeType == XmlNodeType.Element)
          {
          // The base gets first claim on each element; only elements it does not take are checked
          // for a CalnPointsList.
          if(!TestAndReadDynamicElements(xmlRd))
            {
            if (xmlRd.Name == typeof(CalnPointsList).Name)
              {
              _calnPoints = new CalnPointsList(xmlRd);
              }
            }
          }
        else if(xmlRd.NodeType == XmlNodeType.EndElement)
          {
          // The loop ends only at this class's own closing tag, so end tags of nested children do
          // not stop it.
          if (xmlRd.Name == this.GetType().Name)
            break;
          }
        }
      }

    internal override void WriteValues(XmlTextWriter xmlWr) 
      {
      // Written in the order ReadValues expects: attributes on the start element, then base
      // values, DelayTime, dynamic elements and the points.
      xmlWr.WriteStartElement(this.GetType().Name.ToString());
      xmlWr.WriteAttributeString("Scalability",Scalability.ToString());
      xmlWr.WriteAttributeString("Scale",Scale.ToString());
      xmlWr.WriteAttributeString("RdnAcc",RdnAcc.ToString());
      xmlWr.WriteAttributeString("PntAdv",PntAdv.ToString());

      base.WriteValues(xmlWr);
      DelayTime.WriteValues(xmlWr);
      base.WriteDynamicElements(xmlWr);
      // Null when the object was built from XML without a CalnPointsList, and then no points
      // element is written.
      if(_calnPoints != null)
        _calnPoints.WriteValues(xmlWr);
      
      xmlWr.WriteEndElement();
      }
    #endregion
    }
  } // end of namespace ValtaRa
