/*
 * Holds a scale calibration procedure: mode enums, error-limit ranges, a delay time, error limits
 * and four calibration-point lists (linearity, repeatability, eccentricity, minimum weight). Each
 * list is kept in a stored form: the setters convert incoming lists with ToStd against a range.
 * The getters hand back a new list, converted with ToSpan or ToPerCent according to Scalability
 * and Scale. Input or output range is chosen by CalnPointsRef in both directions. ReadValues
 * restores the state from an XmlTextReader. WriteValues writes it back in the same order the
 * reader consumes it.
 */
using System;
using System.Xml;

namespace ValtaRa
{
    [Serializable()]
    public class CalnProcedureScale : CalnProcedure
    {
        /// <summary>
        /// Decides which conversion the point-list getters apply. It is set by the four-argument
        /// constructor and by the Scalability attribute in XML.
        /// </summary>
        public Constants.ScalabilityModes Scalability;
        /// <summary>
        /// Works with Scalability to choose the getter output. RangeUnits gives ToSpan in both
        /// modes. PercentOfSpan gives ToPerCent only when Scalability is Fixed.
        /// </summary>
        public Constants.CalnPlanScales Scale;
        public TimeInterval DelayTime;
        public Constants.RdngAccModes RdnAcc;
        public Constants.PntAdvModes PntAdv;
        public ScaleErrorLimits ScaleErrorLimits;
        public bool ServiceErrors;
        /// <summary>
        /// The initializer runs in every constructor, including the XML one. ReadValues then
        /// overwrites it from the Mass attribute.
        /// </summary>
        public Constants.MassModes Mass = Constants.MassModes.ConventionalMass;
        /// <summary>
        /// Backing field for AccuracyClass. ReadValues sets it only when the AccuracyClass
        /// attribute is present; otherwise it keeps its current value.
        /// </summary>
        private Constants.AccuracyClasses accuracyClass;
        public Constants.EccentricityUncertaintyModes EccentricityUncertainty;
        public Constants.UncertaintyAtNoLoadPointModes UncertaintyAtNoLoadPoint;
        public Constants.NoLoadUncertaintyFormulas NoLoadUncertaintyFormula;
        public bool UseHystInUncertCalc;
        public double ScaleErrorRange1;     // serialized variable
        public double ScaleErrorRange2;     // serialized variable
        public double ScaleErrorRange3;     // serialized variable
        public double ScaleErrorRange4;     // serialized variable
        public double ScaleErrorRange5;     // serialized variable
        /// <summary>
        /// Ranges 6 to 10 are optional in XML and become NaN when their attribute is absent.
        /// XmlConvert writes NaN as "NaN" and reads it back as NaN, so an unset range survives a
        /// save and reload.
        /// </summary>
        public double ScaleErrorRange6;
        public double ScaleErrorRange7;
        public double ScaleErrorRange8;
        public double ScaleErrorRange9;
        public double ScaleErrorRange10;
        /// <summary>
        /// False when the USP41RepeatabilityTest attribute is missing from the XML.
        /// </summary>
        public bool USP41RepeatabilityTest;

        /// <summary>
        /// These hold the stored form of the points. The getters return new lists built from them,
        /// and the Add methods append to them directly.
        /// </summary>
        private CalnPointsList _linearityCalnPoints;
        private CalnPointsList _repeatabilityCalnPoints;
        private CalnPointsList _eccentricityCalnPoints;
        private CalnPointsList _minimumWeightCalnPoints;

        public Constants.AccuracyClasses AccuracyClass
        {
            get
            {
                return accuracyClass;
            }
            set
            {
                accuracyClass = value;
            }
        }

        /// <summary>
        /// Starts all four lists empty and tagged UNDEFINED. The XML constructor does not chain to
        /// this one, so after an XML read a list stays null unless its wrapper element holds a
        /// CalnPointsList; WriteValues checks for that null.
        /// </summary>
        public CalnProcedureScale()
        {
            _linearityCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.UNDEFINED);
            _repeatabilityCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.UNDEFINED);
            _eccentricityCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.UNDEFINED);
            _minimumWeightCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.UNDEFINED);
        }

        /// <summary>
        /// Fixed scalability stores points as span values and any other mode stores them
        /// standardized; the parameter shadows the Scalability field, which is set from it
        /// here.
        /// </summary>
        public CalnProcedureScale(InstrumentFunction insFun, int dbCode, string name, ValtaRa.Constants.ScalabilityModes Scalability)
            : base(insFun, dbCode, name)
        {
            this.Scalability = Scalability;
            if (Scalability == Constants.ScalabilityModes.Fixed)
            {
                _linearityCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.SPANVALUES);
                _repeatabilityCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.SPANVALUES);
                _eccentricityCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.SPANVALUES);
                _minimumWeightCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.SPANVALUES);
            }
            else
            {
                _linearityCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.STANDARDIZED);
                _repeatabilityCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.STANDARDIZED);
                _eccentricityCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.STANDARDIZED);
                _minimumWeightCalnPoints = new CalnPointsList(null, Constants.CalPointsStd.STANDARDIZED);
            }
        }


        //Calibration point properties
        public CalnPointsList LinearityCalnPoints
        {
            // An empty list is returned unconverted. Otherwise the new list is converted using the
            // output range when CalnPointsRef is Output, and the input range in every other case.
            get
            {
                CalnPointsList cp = new CalnPointsList(_linearityCalnPoints);
                if (cp != null)
                {
                    if (cp.Count > 0)
                    {
                        // Scalable with RangeUnits gives ToSpan, and Scalable with any other Scale
                        // returns the list as stored. Fixed with PercentOfSpan gives ToPerCent,
                        // Fixed with RangeUnits gives ToSpan, and other combinations are returned
                        // as stored. Any other Scalability value also skips conversion.
                        switch (this.Scalability)
                        {
                            case Constants.ScalabilityModes.Scalable:
                                if (this.Scale == Constants.CalnPlanScales.RangeUnits)
                                    cp.ToSpan((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
                                break;
                            case Constants.ScalabilityModes.Fixed:
                                if (this.Scale == Constants.CalnPlanScales.PercentOfSpan)
                                    cp.ToPerCent((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
                                else if (this.Scale == Constants.CalnPlanScales.RangeUnits)
                                    cp.ToSpan((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
                                break;
                        }
                    }
                }
                return cp;
            }
            // A list tagged UNDEFINED is rejected with a plain Exception, and a null value fails
            // with a NullReferenceException when Standardization is read. The accepted list is
            // copied into a new CalnPointsList and passed through ToStd with the same range choice
            // the getter uses.
            set
            {
                if (value.Standardization == ValtaRa.Constants.CalPointsStd.UNDEFINED)
                    throw(new Exception("Undefined calibration points!"));
                _linearityCalnPoints = new CalnPointsList(value);
                _linearityCalnPoints.ToStd((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
            }
        }

        /// <summary>
        /// Appends to the stored list without the ToStd step that the setter applies, and returns
        /// the result of CalnPointsList.Add.
        /// </summary>
        public int  AddLinearityCalnPnt(CalnPoint cp)
        {
            return _linearityCalnPoints.Add(cp);
        }


        /// <summary>
        /// Same conversion and validation rules as LinearityCalnPoints, applied to the
        /// repeatability points.
        /// </summary>
        public CalnPointsList RepeatabilityCalnPoints
        {
            get
            {
                CalnPointsList cp = new CalnPointsList(_repeatabilityCalnPoints);
                if (cp != null)
                {
                    if (cp.Count > 0)
                    {
                        switch (this.Scalability)
                        {
                            case Constants.ScalabilityModes.Scalable:
                                if (this.Scale == Constants.CalnPlanScales.RangeUnits)
                                    cp.ToSpan((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
                                break;
                            case Constants.ScalabilityModes.Fixed:
                                if (this.Scale == Constants.CalnPlanScales.PercentOfSpan)
                                    cp.ToPerCent((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
                                else if (this.Scale == Constants.CalnPlanScales.RangeUnits)
                                    cp.ToSpan((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
                                break;
                        }
                    }
                }
                return cp;
            }
            set
            {
                if (value.Standardization == ValtaRa.Constants.CalPointsStd.UNDEFINED)
                    throw (new Exception("Undefined calibration points!"));
                _repeatabilityCalnPoints = new CalnPointsList(value);
                _repeatabilityCalnPoints.ToStd((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
            }
        }

        /// <summary>
        /// Appends to the stored repeatability list without any ToStd conversion.
        /// </summary>
        public int  AddRepeatabilityCalnPnt(CalnPoint cp)
        {
            return _repeatabilityCalnPoints.Add(cp);
        }


        /// <summary>
        /// Same conversion and validation rules as LinearityCalnPoints, applied to the eccentricity
        /// points.
        /// </summary>
        public CalnPointsList EccentricityCalnPoints
        {
            get
            {
                CalnPointsList cp = new CalnPointsList(_eccentricityCalnPoints);
                if (cp != null)
                {
                    if (cp.Count > 0)
                    {
                        switch (this.Scalability)
                        {
                            case Constants.ScalabilityModes.Scalable:
                                if (this.Scale == Constants.CalnPlanScales.RangeUnits)
                                    cp.ToSpan((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
                                break;
                            case Constants.ScalabilityModes.Fixed:
                                if (this.Scale == Constants.CalnPlanScales.PercentOfSpan)
                                    cp.ToPerCent((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
                                else if (this.Scale == Constants.CalnPlanScales.RangeUnits)
                                    cp.ToSpan((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
                                break;
                        }
                    }
                }
                return cp;
            }
            set
            {
                if (value.Standardization == ValtaRa.Constants.CalPointsStd.UNDEFINED)
                    throw (new Exception("Undefined calibration points!"));
                _eccentricityCalnPoints = new CalnPointsList(value);
                _eccentricityCalnPoints.ToStd((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
            }
        }

        /// <summary>
        /// Appends to the stored eccentricity list without any ToStd conversion.
        /// </summary>
        public int AddEccentricityCalnPnt(CalnPoint cp)
        {
            return _eccentricityCalnPoints.Add(cp);
        }


        /// <summary>
        /// Same conversion and validation rules as LinearityCalnPoints, applied to the
        /// minimum-weight points.
        /// </summary>
        public CalnPointsList MinimumWeightCalnPoints
        {
            get
            {
                CalnPointsList cp = new CalnPointsList(_minimumWeightCalnPoints);
                if (cp != null)
                {
                    if (cp.Count > 0)
                    {
                        switch (this.Scalability)
                        {
                            case Constants.ScalabilityModes.Scalable:
                                if (this.Scale == Constants.CalnPlanScales.RangeUnits)
                                    cp.ToSpan((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
                                break;
                            case Constants.ScalabilityModes.Fixed:
                                if (this.Scale == Constants.CalnPlanScales.PercentOfSpan)
                                    cp.ToPerCent((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
                                else if (this.Scale == Constants.CalnPlanScales.RangeUnits)
                                    cp.ToSpan((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
                                break;
                        }
                    }
                }
                return cp;
            }
            set
            {
                if (value.Standardization == ValtaRa.Constants.CalPointsStd.UNDEFINED)
                    throw (new Exception("Undefined calibration points!"));
                _minimumWeightCalnPoints = new CalnPointsList(value);
                _minimumWeightCalnPoints.ToStd((CalnPointsRef == Constants.EntityRoles.Output) ? _insFun.Output.Range : _insFun.Input.Range);
            }
        }

        /// <summary>
        /// Appends to the stored minimum-weight list without any ToStd conversion.
        /// </summary>
        public int AddMinimumWeightCalnPnt(CalnPoint cp)
        {
            return _minimumWeightCalnPoints.Add(cp);
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
        /// <summary>
        /// Matches this type or a subclass and then defers to the base, consistent with the base
        /// hash code.
        /// </summary>
        public override bool Equals(object obj)
        {
            return ((obj is ValtaRa.CalnProcedureScale) && base.Equals(obj));
        }

        // XML Section
        public CalnProcedureScale(XmlTextReader xmlRd)
        {
            // This calls ReadValues directly rather than chaining to the parameterless
            // constructor. The point lists therefore start null, while Mass still gets its
            // initializer value.
            ReadValues(xmlRd);
        }

        /// <summary>
        /// The base reads first, then this element's attributes, then the static child elements in
        /// write order: base static content, DelayTime, then ScaleErrorLimits. After that come
        /// dynamic elements and the four point-list wrappers, up to the end tag named after this
        /// runtime type.
        /// </summary>
        protected override void ReadValues(XmlTextReader xmlRd)
        {
            base.ReadValues(xmlRd);
            // Scalability, Scale, RdnAcc, PntAdv, ServiceErrors, Mass, the three uncertainty
            // settings, UseHystInUncertCalc and ranges 1 to 5 are read unconditionally. Only
            // AccuracyClass, ranges 6 to 10 and USP41RepeatabilityTest have fallbacks for a
            // missing attribute.
            this.Scalability = (Constants.ScalabilityModes)CFHelpers.ParseEnum(typeof(Constants.ScalabilityModes), xmlRd.GetAttribute("Scalability"));
            this.Scale = (Constants.CalnPlanScales)CFHelpers.ParseEnum(typeof(Constants.CalnPlanScales), xmlRd.GetAttribute("Scale"));
            this.RdnAcc = (Constants.RdngAccModes)CFHelpers.ParseEnum(typeof(Constants.RdngAccModes), xmlRd.GetAttribute("RdnAcc"));
            this.PntAdv = (Constants.PntAdvModes)CFHelpers.ParseEnum(typeof(Constants.PntAdvModes), xmlRd.GetAttribute("PntAdv"));
            if (xmlRd.GetAttribute("AccuracyClass") != null)
                this.accuracyClass = (Constants.AccuracyClasses)CFHelpers.ParseEnum(typeof(Constants.AccuracyClasses), xmlRd.GetAttribute("AccuracyClass"));
            this.ServiceErrors = XmlConvert.ToBoolean(xmlRd.GetAttribute("ServiceErrors"));
            this.Mass = (Constants.MassModes)CFHelpers.ParseEnum(typeof(Constants.MassModes), xmlRd.GetAttribute("Mass"));
            this.EccentricityUncertainty = (Constants.EccentricityUncertaintyModes)CFHelpers.ParseEnum(typeof(Constants.EccentricityUncertaintyModes), xmlRd.GetAttribute("EccentricityUncertainty"));
            this.UncertaintyAtNoLoadPoint = (Constants.UncertaintyAtNoLoadPointModes)CFHelpers.ParseEnum(typeof(Constants.UncertaintyAtNoLoadPointModes), xmlRd.GetAttribute("UncertaintyAtNoLoadPoint"));
            this.NoLoadUncertaintyFormula = (Constants.NoLoadUncertaintyFormulas)CFHelpers.ParseEnum(typeof(Constants.NoLoadUncertaintyFormulas), xmlRd.GetAttribute("NoLoadUncertaintyFormula"));
            this.UseHystInUncertCalc = XmlConvert.ToBoolean(xmlRd.GetAttribute("UseHystInUncertCalc"));
            this.ScaleErrorRange1 = XmlConvert.ToDouble(xmlRd.GetAttribute("ScaleErrorRange1"));
            this.ScaleErrorRange2 = XmlConvert.ToDouble(xmlRd.GetAttribute("ScaleErrorRange2"));
            this.ScaleErrorRange3 = XmlConvert.ToDouble(xmlRd.GetAttribute("ScaleErrorRange3"));
            this.ScaleErrorRange4 = XmlConvert.ToDouble(xmlRd.GetAttribute("ScaleErrorRange4"));
            this.ScaleErrorRange5 = XmlConvert.ToDouble(xmlRd.GetAttribute("ScaleErrorRange5"));

            if (xmlRd.GetAttribute("ScaleErrorRange6") != null)
                this.ScaleErrorRange6 = XmlConvert.ToDouble(xmlRd.GetAttribute("ScaleErrorRange6"));
            else
                this.ScaleErrorRange6 = double.NaN;

            if (xmlRd.GetAttribute("ScaleErrorRange7") != null)
                this.ScaleErrorRange7 = XmlConvert.ToDouble(xmlRd.GetAttribute("ScaleErrorRange7"));
            else
                this.ScaleErrorRange7 = double.NaN;

            if (xmlRd.GetAttribute("ScaleErrorRange8") != null)
                this.ScaleErrorRange8 = XmlConvert.ToDouble(xmlRd.GetAttribute("ScaleErrorRange8"));
            else
                this.ScaleErrorRange8 = double.NaN;

            if (xmlRd.GetAttribute("ScaleErrorRange9") != null)
                this.ScaleErrorRange9 = XmlConvert.ToDouble(xmlRd.GetAttribute("ScaleErrorRange9"));
            else
                this.ScaleErrorRange9 = double.NaN;

            if (xmlRd.GetAttribute("ScaleErrorRange10") != null)
                this.ScaleErrorRange10 = XmlConvert.ToDouble(xmlRd.GetAttribute("ScaleErrorRange10"));
            else
                this.ScaleErrorRange10 = double.NaN;

            if(xmlRd.GetAttribute("USP41RepeatabilityTest") != null)
                this.USP41RepeatabilityTest = XmlConvert.ToBoolean(xmlRd.GetAttribute("USP41RepeatabilityTest"));
            else
                this.USP41RepeatabilityTest = false;


            // Element order matters here: the TimeInterval that follows the base static elements
            // is taken as DelayTime. The next ScaleErrorLimits element is taken as the limits,
            // matching the order WriteValues uses.
            ReadStaticElements(xmlRd);
            XmlHelpers.MoveToNext(xmlRd, typeof(TimeInterval));
            this.DelayTime = new TimeInterval(xmlRd);
            XmlHelpers.MoveToNext(xmlRd, typeof(ScaleErrorLimits));     // two static elements but ScaleErrorLimits has to be read through the LimitsBase
            this.ScaleErrorLimits = new ScaleErrorLimits(xmlRd);
            // If reading the limits leaves the reader on a MaximumErrorLimits element, it is
            // handled now. The loop below calls Read() before looking at a node, so it would
            // otherwise step past this one.
            if (xmlRd.NodeType == XmlNodeType.Element)  
                if (xmlRd.Name == typeof(MaximumErrorLimits).Name)
                    TestAndReadDynamicElements(xmlRd);

            // Each element is offered to TestAndReadDynamicElements first. Only if that returns
            // false is it matched against the four wrapper names.
            while (xmlRd.Read())
            {
                if (xmlRd.NodeType == XmlNodeType.Element)
                {
                    if (!TestAndReadDynamicElements(xmlRd))
                    {
                        // Inside a wrapper, the reader moves to the next CalnPointsList, and the
                        // stored list is replaced only if that element is found. An empty wrapper
                        // leaves the list as it was, which is null after the XML constructor.
                        if (xmlRd.Name == "linearityCalnPoints")
                        {
                            XmlHelpers.MoveToNext(xmlRd, typeof(CalnPointsList));
                            if (xmlRd.Name == typeof(CalnPointsList).Name)
                                _linearityCalnPoints = new CalnPointsList(xmlRd);
                        }
                        if (xmlRd.Name == "repeatabilityCalnPoints")
                        {
                            XmlHelpers.MoveToNext(xmlRd, typeof(CalnPointsList));
                            if (xmlRd.Name == typeof(CalnPointsList).Name)
                                _repeatabilityCalnPoints = new CalnPointsList(xmlRd);
                        }
                        if (xmlRd.Name == "eccentricityCalnPoints")
                        {
                            XmlHelpers.MoveToNext(xmlRd, typeof(CalnPointsList));
                            if (xmlRd.Name == typeof(CalnPointsList).Name)
                                _eccentricityCalnPoints = new CalnPointsList(xmlRd);
                        }
                        if (xmlRd.Name == "minimumWeightCalnPoints")
                        {
                            XmlHelpers.MoveToNext(xmlRd, typeof(CalnPointsList));
                            if (xmlRd.Name == typeof(CalnPointsList).Name)
                                _minimumWeightCalnPoints = new CalnPointsList(xmlRd);
                        }

                    }
                }
                else if (xmlRd.NodeType == XmlNodeType.EndElement)
                    if (xmlRd.Name == GetType().Name)
                        break;
            }
            // When the XML limits carry no error calculation, the one from InstruFunction is used.
            // This runs after the loop, so ScaleErrorLimits has already been read.
            if (ScaleErrorLimits.ErrorCalculation == null)
                ScaleErrorLimits.ErrorCalculation = InstruFunction.ErrCalculation;

        }

        /// <summary>
        /// The start tag uses the runtime type name, the same name ReadValues stops at. All
        /// attributes must be written before base.WriteValues adds child content, because XmlWriter
        /// rejects attributes after content.
        /// </summary>
        internal override void WriteValues(XmlTextWriter xmlWr)
        {
            xmlWr.WriteStartElement(GetType().Name.ToString());
            xmlWr.WriteAttributeString("Scalability", this.Scalability.ToString());
            xmlWr.WriteAttributeString("Scale", this.Scale.ToString());
            xmlWr.WriteAttributeString("RdnAcc", this.RdnAcc.ToString());
            xmlWr.WriteAttributeString("PntAdv", this.PntAdv.ToString());
            // AccuracyClass is always written, even though the reader treats it as optional.
            xmlWr.WriteAttributeString("AccuracyClass", this.AccuracyClass.ToString());
            xmlWr.WriteAttributeString("ServiceErrors", XmlConvert.ToString(this.ServiceErrors));
            xmlWr.WriteAttributeString("Mass", this.Mass.ToString());
            xmlWr.WriteAttributeString("EccentricityUncertainty", this.EccentricityUncertainty.ToString());
            xmlWr.WriteAttributeString("UncertaintyAtNoLoadPoint", this.UncertaintyAtNoLoadPoint.ToString());
            xmlWr.WriteAttributeString("NoLoadUncertaintyFormula", this.NoLoadUncertaintyFormula.ToString());
            xmlWr.WriteAttributeString("UseHystInUncertCalc", XmlConvert.ToString(this.UseHystInUncertCalc));
            xmlWr.WriteAttributeString("ScaleErrorRange1", XmlConvert.ToString(this.ScaleErrorRange1));
            xmlWr.WriteAttributeString("ScaleErrorRange2", XmlConvert.ToString(this.ScaleErrorRange2));
            xmlWr.WriteAttributeString("ScaleErrorRange3", XmlConvert.ToString(this.ScaleErrorRange3));
            xmlWr.WriteAttributeString("ScaleErrorRange4", XmlConvert.ToString(this.ScaleErrorRange4));
            xmlWr.WriteAttributeString("ScaleErrorRange5", XmlConvert.ToString(this.ScaleErrorRange5));
            xmlWr.WriteAttributeString("ScaleErrorRange6", XmlConvert.ToString(this.ScaleErrorRange6));
            xmlWr.WriteAttributeString("ScaleErrorRange7", XmlConvert.ToString(this.ScaleErrorRange7));
            xmlWr.WriteAttributeString("ScaleErrorRange8", XmlConvert.ToString(this.ScaleErrorRange8));
            xmlWr.WriteAttributeString("ScaleErrorRange9", XmlConvert.ToString(this.ScaleErrorRange9));
            xmlWr.WriteAttributeString("ScaleErrorRange10", XmlConvert.ToString(this.ScaleErrorRange10));
            xmlWr.WriteAttributeString("USP41RepeatabilityTest", XmlConvert.ToString(this.USP41RepeatabilityTest));
            base.WriteValues(xmlWr);
            // DelayTime and ScaleErrorLimits must be non-null here, and their position right after
            // the base content is where ReadValues looks for them.
            this.DelayTime.WriteValues(xmlWr);
            this.ScaleErrorLimits.WriteValues(xmlWr);
            base.WriteDynamicElements(xmlWr);
            // The four wrappers are always written, even when a list is null, so the reader finds
            // each name. A null list produces an empty wrapper and is left unchanged on reload.
            xmlWr.WriteStartElement("linearityCalnPoints");
            if(this._linearityCalnPoints != null)
                this._linearityCalnPoints.WriteValues(xmlWr);
            xmlWr.WriteEndElement();
            xmlWr.WriteStartElement("repeatabilityCalnPoints");
            if(this._repeatabilityCalnPoints != null)
                this._repeatabilityCalnPoints.WriteValues(xmlWr);
            xmlWr.WriteEndElement();
            xmlWr.WriteStartElement("eccentricityCalnPoints");
            if (this._eccentricityCalnPoints != null)
                this._eccentricityCalnPoints.WriteValues(xmlWr);
            xmlWr.WriteEndElement();
            xmlWr.WriteStartElement("minimumWeightCalnPoints");
            if (this._minimumWeightCalnPoints != null)
                this._minimumWeightCalnPoints.WriteValues(xmlWr);
            xmlWr.WriteEndElement();
            
            xmlWr.WriteEndElement();
        }
    }
}
