/*
 * Abstract base for calibration procedures. It holds the settings shared by every procedure kind,
 * links a procedure to its InstrumentFunction, and reads and writes itself as XML. Writing goes
 * through WriteValues for attributes and fixed elements, and WriteDynamicElements for optional
 * child objects. Reading mirrors this: ReadValues takes the attributes, ReadStaticElements takes
 * the fixed-order elements, and TestAndReadDynamicElements consumes one recognised child element
 * per call and reports whether it did. Equality is defined by the instrument function's position
 * ID, device ID and channel number, so separately loaded copies of the same procedure compare as
 * equal in CalnProcsList's sorting and result matching.
 */
using System;
using System.Xml;
using System.Xml.Serialization;
using ValtaRa.Constants;



namespace ValtaRa
{
    /// <summary>
    /// The XmlInclude attributes register the four concrete procedure types with XmlSerializer, so
    /// a member typed as CalnProcedure can be serialized and deserialized as any of them.
    /// </summary>
    [Serializable]
    [XmlInclude(typeof(CalnProcedureXmtr))]
    [XmlInclude(typeof(CalnProcedureSwitch))]
    [XmlInclude(typeof(CalnProcedureScale))]
    [XmlInclude(typeof(CalnProcedureCheckList))]
    public abstract class CalnProcedure
    {
        /// <summary>
        /// Protected members whose names start with an underscore are not CLS-compliant, so each
        /// such field is marked CLSCompliant(false).
        /// </summary>
        [CLSCompliant(false)]
        protected int _dbCode;
        [CLSCompliant(false)]
        protected InstrumentFunction _insFun;

        public bool Active;
        public bool UsePreviousCalibrationValuesInManualEntry;
        /// <summary>
        /// Optional. It is written only when set, and when it is read before the instrument
        /// function, its error calculation and ranges are filled in from that function.
        /// </summary>
        public MaximumErrorLimits ErrLimits;
        public System.DateTime DueDate;
        public string Classification;
        public bool QualitySys;
        public bool Environment;
        public LoopSupplys LoopSupplyInput;
        public LoopSupplys LoopSupply;
        public string CalibrationStrategy;
        /// <summary>
        /// These two flags are optional when reading: if the attribute is absent the field keeps
        /// its current value, which is false on a newly constructed object.
        /// </summary>
        public bool RequireStableOutput;
        public bool RejectIfCalibratorOverdue;
        public WorkOrderStatuses WorkOrderStatus;
        public string WorkOrderNumber;
        public System.DateTime WorkOrderStartDate;
        public System.DateTime WorkOrderEndDate;
        public EntityRoles CalnPointsRef;
        public string BeforeCalnNote;
        public string AdjustmentNote;
        public string AfterCalnNote;
        public UsrDefParam UsrDefParam1;
        public UsrDefParam UsrDefParam2;
        public UsrDefParam UsrDefParam3;
        /// <summary>
        /// The text fields are read straight from their attributes and become null when an
        /// attribute is missing; the check fields are converted only when their attribute is
        /// present.
        /// </summary>
        public string ProcedureUFText1, ProcedureUFText2, ProcedureUFText3, ProcedureUFText4, ProcedureUFText5;
        public bool ProcedureUFCheck1, ProcedureUFCheck2, ProcedureUFCheck3, ProcedureUFCheck4, ProcedureUFCheck5;

        [CLSCompliant(false)]
        protected string _name;
        /// <summary>
        /// The repeat counts are stored without any range check, and both are required attributes
        /// in ReadValues.
        /// </summary>
        int asFoundRepeatCount;
        int asLeftRepeatCount;
        string _assignTo;

        [CLSCompliant(false)]
        protected CalnIntrvl _calnIntrvl;
        /// <summary>
        /// Starts as an empty list, so it is non-null unless a caller assigns null.
        /// </summary>
        [CLSCompliant(false)]
        protected CalibratorList _recommendedCalibrators = new CalibratorList();

        /// <summary>
        /// Parameterless constructor for XmlSerializer; it leaves InstruFunction null and every
        /// field at its default.
        /// </summary>
        public CalnProcedure() { }

        /// <summary>
        /// Unlike the InstruFunction setter, this constructor rejects a null function by throwing
        /// ENoInstruFunDefined before any field is assigned.
        /// </summary>
        public CalnProcedure(InstrumentFunction insFun, int dbCode, string name)
        {
            if (insFun == null)
            {
                throw new Exceptions.ENoInstruFunDefined();
            }

            _insFun = insFun;
            _dbCode = dbCode;
            _name = name;
        }

        public string Name
        {
            set { _name = value; }
            get { return _name; }
        }

        public int AsFoundRepeatCount
        {
            set { asFoundRepeatCount = value; }
            get { return asFoundRepeatCount; }
        }

        public int AsLeftRepeatCount
        {
            set { asLeftRepeatCount = value; }
            get { return asLeftRepeatCount; }
        }

        /// <summary>
        /// Read-only as a property; SetDbCode is the explicit way to change it, and ReadValues also
        /// overwrites it from the _dbCode attribute.
        /// </summary>
        public int DbCode
        {
            get { return _dbCode; }
        }
        public void SetDbCode(int dbCode)
        {
            _dbCode = dbCode;
        }

        public string AssignTo
        {
            set { _assignTo = value; }
            get { return _assignTo; }
        }

        public CalnIntrvl CalnIntrvl
        {
            set { _calnIntrvl = value; }
            get { return _calnIntrvl; }
        }

        /// <summary>
        /// Delegates to the calibration interval object. With no interval set, a write is silently
        /// dropped and a read returns StartDateModes.Undefined.
        /// </summary>
        public StartDateModes StartDateMode
        {
            set
            {
                if (_calnIntrvl != null)
                {
                    _calnIntrvl.StartDateMode = value;
                }
            }
            get
            {
                return _calnIntrvl != null ? _calnIntrvl.StartDateMode : StartDateModes.Undefined;
            }
        }

        /// <summary>
        /// The setter accepts null, which the constructor does not. With a null function, the
        /// explicit Instrument conversion produces empty strings and Equals falls back to reference
        /// equality.
        /// </summary>
        public InstrumentFunction InstruFunction
        {
            set { _insFun = value; }
            get { return _insFun; }
        }

        public CalibratorList RecommendedCalibrators
        {
            set { _recommendedCalibrators = value; }
            get { return _recommendedCalibrators; }
        }

        /// <summary>
        /// Builds a new Instrument from the function's position ID, name, device ID and serial
        /// number. A null procedure, a procedure without a function, or any null source string
        /// yields empty strings, so these four fields of the result are never null.
        /// </summary>
        public static explicit operator Instrument(CalnProcedure procedure)
        {
            Instrument instrument = new Instrument();

            if (procedure == null || procedure.InstruFunction == null)
            {
                instrument.PositionID = "";
                instrument.Name = "";
                instrument.DeviceID = "";
                instrument.DeviceSerialNumber = "";
                return instrument;
            }

            if (procedure.InstruFunction.PositionID != null)
            {
                // string.Copy gives the Instrument its own string instances rather than references
                // shared with the function.
                instrument.PositionID = string.Copy(procedure.InstruFunction.PositionID);
            }
            else
            {
                instrument.PositionID = "";
            }

            if (procedure.InstruFunction.Name != null)
            {
                instrument.Name = string.Copy(procedure.InstruFunction.Name);
            }
            else
            {
                instrument.Name = "";
            }

            if (procedure.InstruFunction.DeviceID != null)
            {
                instrument.DeviceID = string.Copy(procedure.InstruFunction.DeviceID);
            }
            else
            {
                instrument.DeviceID = "";
            }

            if (procedure.InstruFunction.DeviceSerialNumber != null)
            {
                instrument.DeviceSerialNumber = string.Copy(procedure.InstruFunction.DeviceSerialNumber);
            }
            else
            {
                instrument.DeviceSerialNumber = "";
            }

            return instrument;
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        /// <summary>
        /// Ignore all To fields in the instrument function (they might change over time frame over calibration period)
        /// </summary>
        public override bool Equals(object obj)
        {
            // Anything that is not a CalnProcedure, null included, is never equal.
            if (obj is CalnProcedure)
            {
                // If either side has no instrument function, the comparison falls back to
                // object.Equals, which is reference equality.
                if (((CalnProcedure)obj).InstruFunction != null && InstruFunction != null)
                {
                    // PositionID treats null and empty as the same: null against "" passes, null
                    // against "P1" returns false, and two non-null values must match exactly.
                    if (((CalnProcedure)obj).InstruFunction.PositionID != null &&
                        InstruFunction.PositionID != null)
                    {
                        if (((CalnProcedure)obj).InstruFunction.PositionID != InstruFunction.PositionID)
                        {
                            return false;
                        }
                    }
                    else if (((CalnProcedure)obj).InstruFunction.PositionID != null &&
                        InstruFunction.PositionID == null)
                    {
                        if (((CalnProcedure)obj).InstruFunction.PositionID != "")
                        {
                            return false;
                        }
                    }
                    else if (((CalnProcedure)obj).InstruFunction.PositionID == null &&
                        InstruFunction.PositionID != null)
                    {
                        if ("" != InstruFunction.PositionID)
                        {
                            return false;
                        }
                    }

                    // DeviceID is compared as strings with no null folding, so here null and ""
                    // count as different, unlike PositionID.
                    if (((CalnProcedure)obj).InstruFunction.DeviceID != InstruFunction.DeviceID)
                    {
                        return false;
                    }

                    if (((CalnProcedure)obj).InstruFunction.ChannelNumber != InstruFunction.ChannelNumber)
                    {
                        return false;
                    }

                    // Once position, device and channel all match, the procedures are equal
                    // whatever their name, dates or other settings.
                    return true;
                }
                else
                {
                    return base.Equals(obj);
                }
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Reads the attributes of the element the reader is positioned on. The unguarded
        /// conversions (_dbCode, Active, DueDate, QualitySys, Environment and both repeat counts)
        /// throw if their attribute is missing, while plain string attributes simply become null.
        /// </summary>
        protected virtual void ReadValues(XmlTextReader xmlRd)
        {
            _dbCode = XmlConvert.ToInt32(xmlRd.GetAttribute("_dbCode"));
            Active = XmlConvert.ToBoolean(xmlRd.GetAttribute("Active"));
            // Unspecified mode keeps the parsed clock time as it is, with
            // DateTimeKind.Unspecified, matching the offset-free format that WriteValues emits.
            DueDate = XmlConvert.ToDateTime(xmlRd.GetAttribute("DueDate"), XmlDateTimeSerializationMode.Unspecified);
            Classification = xmlRd.GetAttribute("Classification");
            QualitySys = XmlConvert.ToBoolean(xmlRd.GetAttribute("QualitySys"));
            Environment = XmlConvert.ToBoolean(xmlRd.GetAttribute("Environment"));
            CalibrationStrategy = xmlRd.GetAttribute("CalibrationStrategy");
            // Each guarded attribute is converted only when present; when it is absent the field
            // keeps its previous value.
            if (xmlRd.GetAttribute("RequireStableOutput") != null)
            {
                RequireStableOutput = XmlConvert.ToBoolean(xmlRd.GetAttribute("RequireStableOutput"));
            }
            if (xmlRd.GetAttribute("RejectIfCalibratorOverdue") != null)
            {
                RejectIfCalibratorOverdue = XmlConvert.ToBoolean(xmlRd.GetAttribute("RejectIfCalibratorOverdue"));
            }
            if (xmlRd.GetAttribute("WorkOrderStatus") != null)
            {
                WorkOrderStatus =
                    (WorkOrderStatuses)
                        CFHelpers.ParseEnum(typeof (WorkOrderStatuses), xmlRd.GetAttribute("WorkOrderStatus"));
            }
            if (xmlRd.GetAttribute("WorkOrderNumber") != null)
            {
                WorkOrderNumber = xmlRd.GetAttribute("WorkOrderNumber");
            }
            XmlDateTimeSerializationMode unspecifiedMode = XmlDateTimeSerializationMode.Unspecified;
            if (xmlRd.GetAttribute("WorkOrderStartDate") != null)
            {
                WorkOrderStartDate = XmlConvert.ToDateTime(xmlRd.GetAttribute("WorkOrderStartDate"), unspecifiedMode);
            }
            if (xmlRd.GetAttribute("WorkOrderEndDate") != null)
            {
                WorkOrderEndDate = XmlConvert.ToDateTime(xmlRd.GetAttribute("WorkOrderEndDate"), unspecifiedMode);
            }
            CalnPointsRef =
                (EntityRoles) CFHelpers.ParseEnum(typeof (EntityRoles), xmlRd.GetAttribute("CalnPointsRef"));
            _name = xmlRd.GetAttribute("Name");
            AsFoundRepeatCount = XmlConvert.ToInt32(xmlRd.GetAttribute("AsFoundRepeatCount"));
            AsLeftRepeatCount = XmlConvert.ToInt32(xmlRd.GetAttribute("AsLeftRepeatCount"));
            _assignTo = xmlRd.GetAttribute("AssignTo");
            ProcedureUFText1 = xmlRd.GetAttribute("ProcedureUFText1");
            ProcedureUFText2 = xmlRd.GetAttribute("ProcedureUFText2");
            ProcedureUFText3 = xmlRd.GetAttribute("ProcedureUFText3");
            ProcedureUFText4 = xmlRd.GetAttribute("ProcedureUFText4");
            ProcedureUFText5 = xmlRd.GetAttribute("ProcedureUFText5");
            if (xmlRd.GetAttribute("ProcedureUFCheck1") != null)
            {
                ProcedureUFCheck1 = XmlConvert.ToBoolean(xmlRd.GetAttribute("ProcedureUFCheck1"));
            }
            if (xmlRd.GetAttribute("ProcedureUFCheck2") != null)
            {
                ProcedureUFCheck2 = XmlConvert.ToBoolean(xmlRd.GetAttribute("ProcedureUFCheck2"));
            }
            if (xmlRd.GetAttribute("ProcedureUFCheck3") != null)
            {
                ProcedureUFCheck3 = XmlConvert.ToBoolean(xmlRd.GetAttribute("ProcedureUFCheck3"));
            }
            if (xmlRd.GetAttribute("ProcedureUFCheck4") != null)
            {
                ProcedureUFCheck4 = XmlConvert.ToBoolean(xmlRd.GetAttribute("ProcedureUFCheck4"));
            }
            if (xmlRd.GetAttribute("ProcedureUFCheck5") != null)
            {
                ProcedureUFCheck5 = XmlConvert.ToBoolean(xmlRd.GetAttribute("ProcedureUFCheck5"));
            }
        }

        /// <summary>
        /// Reads the three note elements and then three UsrDefParam elements, relying on exactly
        /// the order in which WriteValues writes them. ReadString returns the text content of the
        /// element the reader is on.
        /// </summary>
        protected virtual void ReadStaticElements(XmlTextReader xmlRd)
        {
            XmlHelpers.MoveToNext(xmlRd, "BeforeCalnNote");
            BeforeCalnNote = xmlRd.ReadString();
            XmlHelpers.MoveToNext(xmlRd, "AdjustmentNote");
            AdjustmentNote = xmlRd.ReadString();
            XmlHelpers.MoveToNext(xmlRd, "AfterCalnNote");
            AfterCalnNote = xmlRd.ReadString();
            XmlHelpers.MoveToNext(xmlRd, typeof (UsrDefParam));
            UsrDefParam1 = new UsrDefParam(xmlRd);
            XmlHelpers.MoveToNext(xmlRd, typeof (UsrDefParam));
            UsrDefParam2 = new UsrDefParam(xmlRd);
            XmlHelpers.MoveToNext(xmlRd, typeof (UsrDefParam));
            UsrDefParam3 = new UsrDefParam(xmlRd);
        }

        /// <summary>
        /// If the reader is on one of the optional parts written by WriteDynamicElements, this
        /// consumes it and returns true. Any other node leaves the fields untouched and returns
        /// false, so a caller can loop over child nodes and handle the rest itself.
        /// </summary>
        protected virtual bool TestAndReadDynamicElements(XmlTextReader xmlRd)
        {
            if (xmlRd.NodeType == XmlNodeType.Element)
            {
                // Parts are recognised by comparing the element name with each part's CLR type
                // name.
                if (xmlRd.Name == typeof (MaximumErrorLimits).Name)
                {
                    ErrLimits = new MaximumErrorLimits(xmlRd);
                    return true;
                }
                // The three interval kinds share _calnIntrvl, so whichever is read last replaces
                // any earlier one.
                if (xmlRd.Name == typeof (CalnIntrvlFixed).Name)
                {
                    _calnIntrvl = new CalnIntrvlFixed(xmlRd);
                    return true;
                }
                if (xmlRd.Name == typeof (CalnIntrvlNone).Name)
                {
                    _calnIntrvl = new CalnIntrvlNone(xmlRd);
                    return true;
                }
                if (xmlRd.Name == typeof (CalnIntrvlEmpty).Name)
                {
                    _calnIntrvl = new CalnIntrvlEmpty(xmlRd);
                    return true;
                }
                if (xmlRd.Name == typeof (InstrumentFunction).Name)
                {
                    // The error limits need data from the function, so this branch assumes
                    // MaximumErrorLimits was read first; if it was not, ErrLimits is null here and
                    // is left unset.
                    _insFun = new InstrumentFunction(xmlRd);

                    // The instrument function is stored after the
                    // error limits. ErrLimits happens to be the only object
                    // that needs to obtain data from InstrumentFunction
                    // before being able to initialize itself.
                    if (ErrLimits != null)
                    {
                        ErrLimits.ErrorCalculation = _insFun.ErrCalculation;
                        ErrLimits.InputRange = _insFun.Input.Range;
                        ErrLimits.OutputRange = _insFun.Output.Range;
                    }
                    return true;
                }
                if (xmlRd.Name == typeof (CalibratorList).Name)
                {
                    // The calibrator list takes its sort order from _insFun.AppSettings, so
                    // InstrumentFunction must already have been read; without it this dereference
                    // throws NullReferenceException. WriteDynamicElements writes the function
                    // before the list.
                    _recommendedCalibrators = new CalibratorList(xmlRd, _insFun.AppSettings.CalibratorSortOrder);
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Writes every attribute before any child element, because XmlTextWriter accepts
        /// attributes only directly after an open start tag, which the caller must already have
        /// written. The three UsrDefParam objects are written unconditionally, so all three must be
        /// non-null; ReadStaticElements always creates them.
        /// </summary>
        internal virtual void WriteValues(XmlTextWriter xmlWr)
        {
            xmlWr.WriteAttributeString("_dbCode", XmlConvert.ToString(_dbCode));
            xmlWr.WriteAttributeString("Active", XmlConvert.ToString(Active));
            // Dates are written to whole seconds with no offset, so a time of 10:15:30.750 reads
            // back as 10:15:30.
            xmlWr.WriteAttributeString("DueDate", XmlConvert.ToString(DueDate, "yyyy-MM-ddTHH:mm:ss"));
            xmlWr.WriteAttributeString("Classification", Classification);
            xmlWr.WriteAttributeString("QualitySys", XmlConvert.ToString(QualitySys));
            xmlWr.WriteAttributeString("Environment", XmlConvert.ToString(Environment));
            xmlWr.WriteAttributeString("CalibrationStrategy", CalibrationStrategy);
            xmlWr.WriteAttributeString("RequireStableOutput", XmlConvert.ToString(RequireStableOutput));
            xmlWr.WriteAttributeString("RejectIfCalibratorOverdue", XmlConvert.ToString(RejectIfCalibratorOverdue));
            // Enums are written by name through ToString, the form ReadValues hands to
            // CFHelpers.ParseEnum.
            xmlWr.WriteAttributeString("WorkOrderStatus", WorkOrderStatus.ToString());
            xmlWr.WriteAttributeString("WorkOrderNumber", WorkOrderNumber);
            xmlWr.WriteAttributeString("WorkOrderStartDate",
                XmlConvert.ToString(WorkOrderStartDate, "yyyy-MM-ddTHH:mm:ss"));
            xmlWr.WriteAttributeString("WorkOrderEndDate",
                XmlConvert.ToString(WorkOrderEndDate, "yyyy-MM-ddTHH:mm:ss"));
            xmlWr.WriteAttributeString("CalnPointsRef", CalnPointsRef.ToString());
            xmlWr.WriteAttributeString("Name", _name);
            xmlWr.WriteAttributeString("AsFoundRepeatCount", XmlConvert.ToString(asFoundRepeatCount));
            xmlWr.WriteAttributeString("AsLeftRepeatCount", XmlConvert.ToString(asLeftRepeatCount));
            xmlWr.WriteAttributeString("AssignTo", _assignTo);
            xmlWr.WriteAttributeString("ProcedureUFText1", ProcedureUFText1);
            xmlWr.WriteAttributeString("ProcedureUFText2", ProcedureUFText2);
            xmlWr.WriteAttributeString("ProcedureUFText3", ProcedureUFText3);
            xmlWr.WriteAttributeString("ProcedureUFText4", ProcedureUFText4);
            xmlWr.WriteAttributeString("ProcedureUFText5", ProcedureUFText5);
            xmlWr.WriteAttributeString("ProcedureUFCheck1", XmlConvert.ToString(ProcedureUFCheck1));
            xmlWr.WriteAttributeString("ProcedureUFCheck2", XmlConvert.ToString(ProcedureUFCheck2));
            xmlWr.WriteAttributeString("ProcedureUFCheck3", XmlConvert.ToString(ProcedureUFCheck3));
            xmlWr.WriteAttributeString("ProcedureUFCheck4", XmlConvert.ToString(ProcedureUFCheck4));
            xmlWr.WriteAttributeString("ProcedureUFCheck5", XmlConvert.ToString(ProcedureUFCheck5));
            xmlWr.WriteElementString("BeforeCalnNote", BeforeCalnNote);
            xmlWr.WriteElementString("AdjustmentNote", AdjustmentNote);
            xmlWr.WriteElementString("AfterCalnNote", AfterCalnNote);
            UsrDefParam1.WriteValues(xmlWr);
            UsrDefParam2.WriteValues(xmlWr);
            UsrDefParam3.WriteValues(xmlWr);
        }

        /// <summary>
        /// Writes the optional parts in the order TestAndReadDynamicElements depends on: error
        /// limits before the instrument function, so the limits can be completed from it on read,
        /// and the function before the calibrator list, whose reader needs the function's settings.
        /// Null parts are skipped.
        /// </summary>
        protected virtual void WriteDynamicElements(XmlTextWriter xmlWr)
        {
            if (ErrLimits != null)
            {
                ErrLimits.WriteValues(xmlWr);
            }
            if (_calnIntrvl != null)
            {
                _calnIntrvl.WriteValues(xmlWr);
            }
            if (_insFun != null)
            {
                _insFun.WriteValues(xmlWr);
            }
            if (_recommendedCalibrators != null)
            {
                _recommendedCalibrators.WriteValues(xmlWr);
            }
        }
    }
}
