/*
 * Declares serializable data holders that widen ValtaRa library types (calibrator, calibrator and
 * module models, module, instrument function, joint info, person, and three calibration-procedure
 * kinds) with extra public fields. It also declares stand-alone records for manufacturers, device
 * models, person groups, plant nodes and string-keyed links between them. The types keep their
 * state in public fields and, apart from constructors, hold no logic except four conversion
 * methods. Each conversion builds a fresh base-type instance through its constructor, then assigns
 * base members one at a time from the extended object, so fields declared in this namespace never
 * reach the result. No state is shared between the types.
 */
using System;
using System.Collections;
using ValtaRa;
using Constants = ValtaRa.Constants;

namespace PrivoTia
{


    /// <summary>
    /// The attribute only lets runtime serialization succeed when the base class and every object
    /// reachable from the fields are serializable too, so adding a field of a non-serializable type
    /// makes serializing the whole calibrator fail.
    /// </summary>
    [Serializable()]
    public class BxCalibrator : Calibrator
    {
        public string Note;
        public bool IsActive;
        public float CoverFactor;
        public string Hierarchy;
        public DateTime CalibrationDate;
        /// <summary>
        /// Interval and IntervalUnit are plain ints read as a pair; nothing in this class
        /// recomputes DueDate from CalibrationDate and the interval, so whoever changes one must
        /// keep the other in step.
        /// </summary>
        public int Interval;
        public int IntervalUnit;
        public DateTime DueDate;
        /// <summary>
        /// Starts as an empty ArrayList, so a freshly built calibrator never has a null list here;
        /// items are stored as object and must be cast when read back.
        /// </summary>
        public ArrayList Accessibility = new ArrayList();
        public bool IsWeightSet;
        public DateTime PurchDate;

        /// <summary>
        /// Chains implicitly to the base parameterless constructor, so no calibrator or model code
        /// is supplied; the second constructor passes both database codes to the base.
        /// </summary>
        public BxCalibrator()
        {
        }

        public BxCalibrator(int dbCalrCode, int dbModelCode)
            : base(dbCalrCode, dbModelCode)
        {
        }
    }

    [Serializable()]
    public class CalibratorModelExt : global::ValtaRa.CalrModel
    {
        public string Description;

        public bool IsWeightSet;

        public CalibratorModelExt()
        {
        }
    }
    
    [Serializable()]
    public class BxModule : global::ValtaRa.Module
    {
        public string Note;
        public bool IsActive;
        public bool AutomaticSpecsUpdate;
        public string AssetNbr;
        public DateTime CalibrationDate;
        public int Interval;
        public int IntervalUnit;
        public DateTime DueDate;
        /// <summary>
        /// Removed and IsActive are independent flags; nothing in this class makes one imply the
        /// other, so a module can carry any combination of the two.
        /// </summary>
        public bool Removed;
        /// <summary>
        /// Starts as a new ModuleSpecsList rather than null, so specs can be added without first
        /// creating the list.
        /// </summary>
        public ModuleSpecsList Specs = new ModuleSpecsList();
        /// <summary>
        /// Empty on construction, like the calibrator's Accessibility list; items are untyped
        /// objects.
        /// </summary>
        public ArrayList Accessibility = new ArrayList();
        /// <summary>
        /// Purchase Date
        /// </summary>
        public DateTime PurchDate;


        /// <summary>
        /// The only constructor, so every module must be built with both codes; unlike BxCalibrator
        /// there is no parameterless form.
        /// </summary>
        public BxModule(int dbCodeModule, int dbCodeModel) : base(dbCodeModule, dbCodeModel)
        {
        }
    }

    
    [Serializable()]
    public class ModuleModelExt : global::ValtaRa.ModuleModel
    {
        public string Description;
        public string CommunicationName;
        public bool IsWeight;
        public bool IsReferenceSensor;

        public ModuleModelExt()
        {
        }
    }

    /// <summary>
    /// Joins a calibrator model to a module model purely by model and manufacturer strings, with no
    /// numeric codes on either side.
    /// </summary>
    [Serializable()]
    public class CalibratorAndModuleModelLink
    {
        public string CalibratorModel;
        public string CalibratorManufacturer;
        public string ModuleModel;
        public string ModuleManufacturer;
    }

    /// <summary>
    /// Holds one range specification for a module: the owning ModuleID, quantity and I/O method,
    /// the two range endpoints with their unit code, sensor and reference-junction settings,
    /// temperature ranges and three error terms.
    /// </summary>
    [Serializable()]
    public class OwnModuleSpecs
    {
        /// <summary>
        /// Reference to the owner module
        /// </summary>
        public ModuleID Module;

        /// <summary>
        /// Name of the range
        /// </summary>
        public string RangeName;

        public bool IsManufSpec;
        public Constants.Quantities Quantity;
        public Constants.IOMethods DIOM;
        public int RangeUnitCode;
        public double Range0;
        public double Range100;
        public Constants.PressureTypes PressureType;
        public Constants.TempScales TempScale;
        public int SensorTypeCode;
        public Constants.RJModes RJMode;
        public float RJValue;
        public Constants.WireCounts WireCount;
        public Range OperatingTemperature;
        public Range ReferenceTemperature;
        /// <summary>
        /// These three values start as NaN instead of 0, so an error term that was never set stays
        /// distinguishable from a real zero; NaN compares unequal to everything, including itself,
        /// so a test for an unset value must use double.IsNaN.
        /// </summary>
        public Value BaseError = new Value(double.NaN, Value.UseAwayFromZeroRounding);
        public Value RelativeError = new Value(double.NaN, Value.UseAwayFromZeroRounding);
        public Value TempCoeff = new Value(double.NaN, Value.UseAwayFromZeroRounding);
        public Constants.SuperPosnMethods SuperPosMethod;
        public int TemperatureUnit;

        public OwnModuleSpecs()
        {
        }
    }    

    /// <summary>
    /// Extends InstrumentFunction with notes, two counters and flat position and device details
    /// that the base type does not carry.
    /// </summary>
    [Serializable()]
    public class PelbeRia : InstrumentFunction
    {

        public string InstrumentNote;

        public int InstrumentCalcCount;

        public int InitCalcCount;

        /// <summary>
        /// Unlike the Accessibility lists on calibrators and modules, the three document-link lists
        /// here are not initialised and stay null until assigned, so readers must check for null
        /// before iterating.
        /// </summary>
        public ArrayList InstrumentDocumentLinks;

        /// <summary>
        /// The position block names up to three model and manufacturer pairs (primary, secondary,
        /// tertiary) as separate strings, with no object tying each model to its manufacturer.
        /// </summary>
        public bool PositionActive;

        public string PositionPrimModel;

        public string PositionPrimManufacturer;

        public string PositionSecndModel;

        public string PositionSecndManufacturer;

        public string PositionTertModel;

        public string PositionTertManufacturer;

        public string PositionPMedium;

        public string PositionPConnection;

        public string PositionOwnerGroup;

        public string PositionOwner;

        public string PositionPlantDescription;

        public string PositionNote;

        public ArrayList PositionDocumentLinks;

        public bool DeviceActive;

        public DateTime DevicePurchDate;

        /// <summary>
        /// The nine DeviceModel strings line up with the DeviceModel class fields ID through
        /// Weight, held here as flat text; nothing in this class keeps them in step with a
        /// DeviceModel object.
        /// </summary>
        public string DeviceModelID;

        public string DeviceModelName;

        public string DeviceModelRange;

        public string DeviceModelWetPMater;

        public string DeviceModelProcessConnection;

        public string DeviceModelProTempRange;

        public string DeviceModelEnvTempRange;

        public string DeviceModelEnvHumiRange;

        public string DeviceModelWeight;

        public string DeviceOwnerGroup;

        public string DeviceOwner;

        public string DeviceNote;

        public ArrayList DeviceDocumentLinks;

        /// <summary>
        /// Passes int.MinValue to the base constructor in place of a real function code, so an
        /// instance made this way carries that value until a code is set.
        /// </summary>
        public PelbeRia() : this(int.MinValue)
        {
        }

        public PelbeRia(int funCode) :
            base(funCode)
        {

        }

        /// <summary>
        /// Builds a plain InstrumentFunction carrying only the fields the base type defines,
        /// starting from this object's FunCode. Everything declared on PelbeRia itself
        /// (notes, calc counts, the position, device and document-link fields) is left out of the
        /// result, so a round trip through this method loses them.
        /// </summary>
        public InstrumentFunction ConvertAsInstrumentFunction()
        {

            // FunCode is the only value handed to the constructor; every other member is assigned
            // afterwards, so any default the constructor gives a member is replaced unless the
            // assignment is skipped, as it is for InputParameters when that is null.
            InstrumentFunction dest = new InstrumentFunction(FunCode);
            dest.Abbrn = Abbrn;
            dest.AppSettings = AppSettings;
            dest.ChannelNumber = ChannelNumber;
            dest.DeviceID = this.DeviceID;
            dest.DeviceModel = this.DeviceModel;
            dest.DeviceModelManufacturer = this.DeviceModelManufacturer;
            dest.DeviceSensorSerialNumber = this.DeviceSensorSerialNumber;
            dest.DeviceSerialNumber = this.DeviceSerialNumber;
            dest.DeviceUFCheck1 = this.DeviceUFCheck1;
            dest.DeviceUFCheck2 = this.DeviceUFCheck2;
            dest.DeviceUFCheck3 = this.DeviceUFCheck3;
            dest.DeviceUFCheck4 = this.DeviceUFCheck4;
            dest.DeviceUFCheck5 = this.DeviceUFCheck5;
            dest.DeviceUFText1 = this.DeviceUFText1;
            dest.DeviceUFText2 = this.DeviceUFText2;
            dest.DeviceUFText3 = this.DeviceUFText3;
            dest.DeviceUFText4 = this.DeviceUFText4;
            dest.DeviceUFText5 = this.DeviceUFText5;
            dest.ErrCalculation = ErrCalculation;
            dest.EventClass = EventClass;
            dest.Input = Input;
            // When this object's InputParameters is null, the destination keeps whatever its
            // constructor set rather than being overwritten with null.
            if ((InputParameters != null))
            {
                dest.InputParameters = InputParameters;
            }
            dest.InstrumentUFCheck1 = this.InstrumentUFCheck1;
            dest.InstrumentUFCheck2 = this.InstrumentUFCheck2;
            dest.InstrumentUFCheck3 = this.InstrumentUFCheck3;
            dest.InstrumentUFCheck4 = this.InstrumentUFCheck4;
            dest.InstrumentUFCheck5 = this.InstrumentUFCheck5;
            dest.InstrumentUFText1 = this.InstrumentUFText1;
            dest.InstrumentUFText2 = this.InstrumentUFText2;
            dest.InstrumentUFText3 = this.InstrumentUFText3;
            dest.InstrumentUFText4 = this.InstrumentUFText4;
            dest.InstrumentUFText5 = this.InstrumentUFText5;
            dest.InternalVersion = this.InternalVersion;
            dest.Name = this.Name;
            dest.Output = Output;
            dest.PositionID = this.PositionID;
            dest.PositionLocation = this.PositionLocation;
            dest.PositionName = this.PositionName;
            dest.PositionPlant = this.PositionPlant;
            dest.PositionUFCheck1 = this.PositionUFCheck1;
            dest.PositionUFCheck2 = this.PositionUFCheck2;
            dest.PositionUFCheck3 = this.PositionUFCheck3;
            dest.PositionUFCheck4 = this.PositionUFCheck4;
            dest.PositionUFCheck5 = this.PositionUFCheck5;
            dest.PositionUFText1 = this.PositionUFText1;
            dest.PositionUFText2 = this.PositionUFText2;
            dest.PositionUFText3 = this.PositionUFText3;
            dest.PositionUFText4 = this.PositionUFText4;
            dest.PositionUFText5 = this.PositionUFText5;
            dest.PositionWorkorder = this.PositionWorkorder;
            dest.Relationship = Relationship;
            dest.RepeatabilityFormula = RepeatabilityFormula;
            dest.ScaleInstrument = ScaleInstrument;
            dest.Supply = Supply;
            return dest;
        }
    }

    /// <summary>
    /// Describes a joint from both ends: the position side and the device side are each identified
    /// by an ID, a function name and a channel number.
    /// </summary>
    public class BxJointInfo : JointInfo
    {
        #region "Class Fields"
        public string PosID;
        public string PosFuncName;
        public int PosChannelNumber;
        public string DevID;
        public string DevFuncName;
        public int DevChannelNumber;
        #endregion


        public BxJointInfo()
        {
        }
    }

    /// <summary>
    /// A file path with a free-text description; nothing here checks that the path exists or is
    /// well formed.
    /// </summary>
    public class documentLink
    {
        public string filePath;
        public string description;
    }
    #region "Manufacturer"
    [Serializable()]
    public class Manufacturer
    {
        public string Name;
        public string Address;
        public string Telephone;
        public string Fax;
        public string Note;
        public string ContactPerson;
        public Manufacturer()
        {
        }
    }
    #endregion
    #region "DeviceModel"
    /// <summary>
    /// Every attribute, weight and ranges included, is held as text, so any numeric comparison
    /// needs the caller to parse the string first.
    /// </summary>
    [Serializable()]
    public class DeviceModel
    {
        public string ID;
        public string Name;
        public string Range;
        public string WettedParts;
        public string ProcessConnection;
        public string ProcessTemperatureRange;
        public string EnvironmentTemperatureRange;
        public string EnvironmentHumidityRange;
        public string Weight;
        public string Manufacturer;
        public string Note;
        public DeviceModel()
        {
        }
    }
    #endregion
    #region "Person"
    [Serializable()]
    public class BxPerson : global::ValtaRa.Person
    {
        public DateTime ExpirationDate;
        public string Note;
        public string Password;
        public DateTime LastPasswordDate;
        public bool SuperVisor;

        public BxPerson()
        {
        }
    }

    [Serializable()]
    public class PersonGroup
    {
        public string Name;
        public PersonGroup()
        {
        }
    }
    /// <summary>
    /// Person-to-group and group-to-action relations live in separate link records keyed only by
    /// strings, so finding what a person may do means going from PersonID to GroupName and then to
    /// ActionName.
    /// </summary>
    [Serializable()]
    public class PersonAndGroupLink
    {
        public string PersonID;
        public string GroupName;
        public PersonAndGroupLink()
        {
        }
    }
    [Serializable()]
    public class GroupAndActionLink
    {
        public string ActionName;
        public string GroupName;
        public GroupAndActionLink()
        {
        }
    }
    /// <summary>
    /// Places a node in the plant tree by the ParentPath string instead of a reference to the
    /// parent object, so moving or renaming a parent leaves the stored paths of its children
    /// unchanged.
    /// </summary>
    [Serializable()]
    public class PlantNodeExt
    {
        public string TAG;
        public string Description;
        public string ParentPath;
        public bool NodeActive;

        public PlantNodeExt()
        {
        }
    }
    #endregion


    [Serializable()]
    public class BxCalnProcedureXmtr : global::ValtaRa.CalnProcedureXmtr
    {
        /// <summary>
        /// Separate from the base DueDate: the converter below copies DueDate but not NextDueDate,
        /// so the two can differ after a conversion.
        /// </summary>
        public DateTime NextDueDate;


        public bool ProcedureFieldCal;

        public int ProcedureCalInterval;

        public int ProcedureCalIntervalUnit;

        public double WorkTimeNeeded;

        public ArrayList ProcedureDocumentLinks;

        public BxCalnProcedureXmtr()
        {
        }

        public BxCalnProcedureXmtr(InstrumentFunction insFun, int dbCode, string name, Constants.ScalabilityModes Scalability) :
            base(insFun, dbCode, name, Scalability)
        {
        }

        /// <summary>
        /// The four arguments go to the new object's constructor; after that the assignments copy
        /// this procedure's own settings, and the fields declared on this subclass (NextDueDate,
        /// the field-calibration flag, interval, work time, document links) are not carried over.
        /// </summary>
        public CalnProcedureXmtr ConvertAsCalnProcedureXmtr(InstrumentFunction insFun, int dbCode, string name, Constants.ScalabilityModes Scalability)
        {

            CalnProcedureXmtr dest = new CalnProcedureXmtr(insFun, dbCode, name, Scalability);
            dest.Active = Active;
            dest.AdjustmentNote = AdjustmentNote;
            dest.AfterCalnNote = AfterCalnNote;
            dest.AsFoundRepeatCount = AsFoundRepeatCount;
            dest.AsLeftRepeatCount = AsLeftRepeatCount;
            dest.AssignTo = AssignTo;
            dest.BeforeCalnNote = BeforeCalnNote;
            dest.CalibrationStrategy = CalibrationStrategy;
            dest.WorkOrderNumber = WorkOrderNumber;
            dest.WorkOrderStatus = WorkOrderStatus;
            dest.WorkOrderStartDate = WorkOrderStartDate;
            dest.WorkOrderEndDate = WorkOrderEndDate;
            dest.CalnIntrvl = CalnIntrvl;
            dest.CalnPointsRef = CalnPointsRef;
            dest.CalnPoints = CalnPoints;
            dest.Classification = Classification;
            dest.DelayTime = DelayTime;
            dest.DueDate = DueDate;
            dest.Environment = Environment;
            dest.ErrLimits = ErrLimits;
            dest.LoopSupply = LoopSupply;
            dest.LoopSupplyInput = LoopSupplyInput;
            dest.PntAdv = PntAdv;
            dest.ProcedureUFCheck1 = ProcedureUFCheck1;
            dest.ProcedureUFCheck2 = ProcedureUFCheck2;
            dest.ProcedureUFCheck3 = ProcedureUFCheck3;
            dest.ProcedureUFCheck4 = ProcedureUFCheck4;
            dest.ProcedureUFCheck5 = ProcedureUFCheck5;
            dest.ProcedureUFText1 = ProcedureUFText1;
            dest.ProcedureUFText2 = ProcedureUFText2;
            dest.ProcedureUFText3 = ProcedureUFText3;
            dest.ProcedureUFText4 = ProcedureUFText4;
            dest.ProcedureUFText5 = ProcedureUFText5;
            dest.QualitySys = QualitySys;
            dest.RdnAcc = RdnAcc;
            // Skipped when null, so the destination keeps its constructor's list of recommended
            // calibrators instead of getting null.
            if ((RecommendedCalibrators != null))
            {
                dest.RecommendedCalibrators = RecommendedCalibrators;
            }
            dest.RequireStableOutput = RequireStableOutput;
            dest.RejectIfCalibratorOverdue = RejectIfCalibratorOverdue;
            // The this. prefix selects the member rather than the same-named parameter, so the
            // result ends with this procedure's Scalability even if a different value was passed
            // to the constructor.
            dest.Scalability = this.Scalability;
            dest.Scale = Scale;
            dest.StartDateMode = StartDateMode;
            dest.UsePreviousCalibrationValuesInManualEntry = UsePreviousCalibrationValuesInManualEntry;
            dest.UsrDefParam1 = UsrDefParam1;
            dest.UsrDefParam2 = UsrDefParam2;
            dest.UsrDefParam3 = UsrDefParam3;
            return dest;
        }
    }

    [Serializable()]
    public class BxCalnProcedureSwitch : global::ValtaRa.CalnProcedureSwitch
    {
        public DateTime NextDueDate;


        public bool ProcedureFieldCal;

        public int ProcedureCalInterval;

        public int ProcedureCalIntervalUnit;

        public double WorkTimeNeeded;

        public ArrayList ProcedureDocumentLinks;

        public BxCalnProcedureSwitch()
        {
        }

        public BxCalnProcedureSwitch(InstrumentFunction insFun, int dbCode, string name) :
            base(insFun, dbCode, name)
        {
        }

        /// <summary>
        /// Follows the same pattern as the transmitter version but takes no scalability argument
        /// and copies switch-specific settings instead: auto test, error directions for set and
        /// reset, ramp and prescan delays, scan limits, test repeat count and travel time.
        /// </summary>
        public CalnProcedureSwitch ConvertAsCalnProcedureSwitch(InstrumentFunction insFun, int dbCode, string name)
        {

            CalnProcedureSwitch dest = new CalnProcedureSwitch(insFun, dbCode, name);
            dest.Active = Active;
            dest.AdjustmentNote = AdjustmentNote;
            dest.AfterCalnNote = AfterCalnNote;
            dest.AsFoundRepeatCount = AsFoundRepeatCount;
            dest.AsLeftRepeatCount = AsLeftRepeatCount;
            dest.AssignTo = AssignTo;
            dest.AutoTest = AutoTest;
            dest.BeforeCalnNote = BeforeCalnNote;
            dest.CalibrationStrategy = CalibrationStrategy;
            dest.WorkOrderNumber = WorkOrderNumber;
            dest.WorkOrderStatus = WorkOrderStatus;
            dest.WorkOrderStartDate = WorkOrderStartDate;
            dest.WorkOrderEndDate = WorkOrderEndDate;
            dest.CalnIntrvl = CalnIntrvl;
            dest.CalnPointsRef = CalnPointsRef;
            dest.Classification = Classification;
            dest.DueDate = DueDate;
            dest.Environment = Environment;
            dest.ErrDirecnReset = ErrDirecnReset;
            dest.ErrDirecnSet = ErrDirecnSet;
            dest.ErrLimits = ErrLimits;
            dest.FinalRampDelay = FinalRampDelay;
            dest.LoopSupply = LoopSupply;
            dest.LoopSupplyInput = LoopSupplyInput;
            dest.Prescanning = Prescanning;
            dest.PrescanPntDelay = PrescanPntDelay;
            dest.ProcedureUFCheck1 = ProcedureUFCheck1;
            dest.ProcedureUFCheck2 = ProcedureUFCheck2;
            dest.ProcedureUFCheck3 = ProcedureUFCheck3;
            dest.ProcedureUFCheck4 = ProcedureUFCheck4;
            dest.ProcedureUFCheck5 = ProcedureUFCheck5;
            dest.ProcedureUFText1 = ProcedureUFText1;
            dest.ProcedureUFText2 = ProcedureUFText2;
            dest.ProcedureUFText3 = ProcedureUFText3;
            dest.ProcedureUFText4 = ProcedureUFText4;
            dest.ProcedureUFText5 = ProcedureUFText5;
            dest.QualitySys = QualitySys;
            // As in the transmitter converter, a null list leaves the destination's own value in
            // place.
            if ((RecommendedCalibrators != null))
            {
                dest.RecommendedCalibrators = RecommendedCalibrators;
            }
            dest.RequireStableOutput = RequireStableOutput;
            dest.RejectIfCalibratorOverdue = RejectIfCalibratorOverdue;
            dest.ResetErrMult = ResetErrMult;
            dest.ScanHighLimit = ScanHighLimit;
            dest.ScanLowLimit = ScanLowLimit;
            dest.StartDateMode = StartDateMode;
            dest.TestRepeatCount = TestRepeatCount;
            dest.TravelTime = TravelTime;
            dest.UsePreviousCalibrationValuesInManualEntry = UsePreviousCalibrationValuesInManualEntry;
            dest.UsrDefParam1 = UsrDefParam1;
            dest.UsrDefParam2 = UsrDefParam2;
            dest.UsrDefParam3 = UsrDefParam3;
            return dest;
        }
    }

    [Serializable()]
    public class BxCalnProcedureScale : global::ValtaRa.CalnProcedureScale
    {
        public DateTime NextDueDate;


        public bool ProcedureFieldCal;

        public int ProcedureCalInterval;

        public int ProcedureCalIntervalUnit;

        public double WorkTimeNeeded;

        public ArrayList ProcedureDocumentLinks;

        public BxCalnProcedureScale()
        {
        }

        public BxCalnProcedureScale(InstrumentFunction insFun, int dbCode, string name, Constants.ScalabilityModes Scalability) :
            base(insFun, dbCode, name, Scalability)
        {
        }

        /// <summary>
        /// Follows the transmitter pattern, adding the scale-only members: accuracy class,
        /// eccentricity, linearity, minimum-weight and repeatability points, no-load uncertainty,
        /// mass, service errors and the scale error ranges.
        /// </summary>
        public CalnProcedureScale ConvertAsCalnProcedureScale(InstrumentFunction insFun, int dbCode, string name, Constants.ScalabilityModes Scalability)
        {

            CalnProcedureScale dest = new CalnProcedureScale(insFun, dbCode, name, Scalability);
            dest.AccuracyClass = AccuracyClass;
            dest.Active = Active;
            dest.AdjustmentNote = AdjustmentNote;
            dest.AfterCalnNote = AfterCalnNote;
            dest.AsFoundRepeatCount = AsFoundRepeatCount;
            dest.AsLeftRepeatCount = AsLeftRepeatCount;
            dest.AssignTo = AssignTo;
            dest.BeforeCalnNote = BeforeCalnNote;
            dest.CalibrationStrategy = CalibrationStrategy;
            dest.WorkOrderNumber = WorkOrderNumber;
            dest.WorkOrderStatus = WorkOrderStatus;
            dest.WorkOrderStartDate = WorkOrderStartDate;
            dest.WorkOrderEndDate = WorkOrderEndDate;
            dest.CalnIntrvl = CalnIntrvl;
            dest.CalnPointsRef = CalnPointsRef;
            dest.Classification = Classification;
            dest.DelayTime = DelayTime;
            dest.DueDate = DueDate;
            dest.EccentricityCalnPoints = EccentricityCalnPoints;
            dest.EccentricityUncertainty = EccentricityUncertainty;
            dest.Environment = Environment;
            dest.ErrLimits = ErrLimits;
            dest.LinearityCalnPoints = LinearityCalnPoints;
            dest.LoopSupply = LoopSupply;
            dest.LoopSupplyInput = LoopSupplyInput;
            dest.Mass = Mass;
            dest.MinimumWeightCalnPoints = MinimumWeightCalnPoints;
            dest.NoLoadUncertaintyFormula = NoLoadUncertaintyFormula;
            dest.PntAdv = PntAdv;
            dest.ProcedureUFCheck1 = ProcedureUFCheck1;
            dest.ProcedureUFCheck2 = ProcedureUFCheck2;
            dest.ProcedureUFCheck3 = ProcedureUFCheck3;
            dest.ProcedureUFCheck4 = ProcedureUFCheck4;
            dest.ProcedureUFCheck5 = ProcedureUFCheck5;
            dest.ProcedureUFText1 = ProcedureUFText1;
            dest.ProcedureUFText2 = ProcedureUFText2;
            dest.ProcedureUFText3 = ProcedureUFText3;
            dest.ProcedureUFText4 = ProcedureUFText4;
            dest.ProcedureUFText5 = ProcedureUFText5;
            dest.QualitySys = QualitySys;
            dest.RdnAcc = RdnAcc;
            if ((RecommendedCalibrators != null))
            {
                dest.RecommendedCalibrators = RecommendedCalibrators;
            }
            dest.RepeatabilityCalnPoints = RepeatabilityCalnPoints;
            dest.RequireStableOutput = RequireStableOutput;
            dest.RejectIfCalibratorOverdue = RejectIfCalibratorOverdue;
            // As in the transmitter converter, this. takes the member, so the Scalability argument
            // given to the constructor is overwritten by this procedure's own value.
            dest.Scalability = this.Scalability;
            dest.Scale = Scale;
            dest.ScaleErrorLimits = ScaleErrorLimits;
            // The ten error ranges are copied one by one, so a further range member on the base
            // type would need its own assignment here or it would be left at the constructor's
            // value.
            dest.ScaleErrorRange1 = ScaleErrorRange1;
            dest.ScaleErrorRange2 = ScaleErrorRange2;
            dest.ScaleErrorRange3 = ScaleErrorRange3;
            dest.ScaleErrorRange4 = ScaleErrorRange4;
            dest.ScaleErrorRange5 = ScaleErrorRange5;
            dest.ScaleErrorRange6 = ScaleErrorRange6;
            dest.ScaleErrorRange7 = ScaleErrorRange7;
            dest.ScaleErrorRange8 = ScaleErrorRange8;
            dest.ScaleErrorRange9 = ScaleErrorRange9;
            dest.ScaleErrorRange10 = ScaleErrorRange10;
            dest.ServiceErrors = ServiceErrors;
            dest.StartDateMode = StartDateMode;
            dest.UncertaintyAtNoLoadPoint = UncertaintyAtNoLoadPoint;
            dest.UseHystInUncertCalc = UseHystInUncertCalc;
            dest.UsePreviousCalibrationValuesInManualEntry = UsePreviousCalibrationValuesInManualEntry;
            dest.UsrDefParam1 = UsrDefParam1;
            dest.UsrDefParam2 = UsrDefParam2;
            dest.UsrDefParam3 = UsrDefParam3;
            dest.USP41RepeatabilityTest = USP41RepeatabilityTest;
            return dest;
        }
    }
}
