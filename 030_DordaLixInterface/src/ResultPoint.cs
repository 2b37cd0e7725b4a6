/*
 * Defines the kinds of point stored in a repeat: transmitter input/output readings, switch
 * set/reset readings, weighing readings with loads and weights, and check-list items. Each derived
 * constructor creates its lists empty. The XmlInclude attributes on the base let XmlSerializer
 * write and read these subclasses where only ResultPointBase is declared, as in Repeat.Points.
 */
namespace DordaLixInterface {
    using System.Collections.Generic;
    using System.Xml.Serialization;

    [XmlInclude(typeof(ResultPointXmtr))]
    [XmlInclude(typeof(ResultPointSwitch))]
    [XmlInclude(typeof(ResultPointWeighing))]
    [XmlInclude(typeof(ResultPointCheckList))]
    public abstract class ResultPointBase {
        public string Remark;
    }

    /// <summary>
    /// Pairs an input reading with an output reading, each with a stability flag, a reading status
    /// and the calibrators used for it.
    /// </summary>
    public class ResultPointXmtr : ResultPointBase {
        public ResultPointXmtr () {
            InputCalibrator = new List<Calibrator>();
            OutputCalibrator = new List<Calibrator>();
        }

        public Value InputValue;
        public Value OutputValue;
        public bool InputValueIsUnstable;
        public bool OutputValueIsUnstable;
        public ReadingStatuses InputValueStatus; // <NotRead|OverRange|UnderRange|Valid>
        public ReadingStatuses OutputValueStatus; // <NotRead|OverRange|UnderRange|Valid>
        public List<Calibrator> InputCalibrator;
        public List<Calibrator> OutputCalibrator;
    }

    /// <summary>
    /// Uses the same layout as ResultPointXmtr for the value at which a switch sets and the value
    /// at which it resets.
    /// </summary>
    public class ResultPointSwitch : ResultPointBase {
        public ResultPointSwitch () {
            SetCalibrator = new List<Calibrator>();
            ResetCalibrator = new List<Calibrator>();
        }

        public Value SetValue;
        public Value ResetValue;
        public bool SetValueIsUnstable;
        public bool ResetValueIsUnstable;
        public ReadingStatuses SetValueStatus;
        public ReadingStatuses ResetValueStatus;
        public List<Calibrator> SetCalibrator;
        public List<Calibrator> ResetCalibrator;
    }

    /// <summary>
    /// PointNumber and RepeatType place a weighing point in its test series; an unset RepeatType
    /// reads as Undefined, which is 0.
    /// </summary>
    public class ResultPointWeighing : ResultPointBase {

        public enum RepeatTypes {
            Undefined,
            Linearity,
            Eccentricity,
            Repeatability,
            MinimumWeight
        }

        public ResultPointWeighing () {
            Weights = new List<Calibrator>();
        }

        public Value InputValue;
        public Value OutputValue;
        public bool OutputValueIsUnstable;
        public ReadingStatuses InputValueStatus;
        public ReadingStatuses OutputValueStatus;
        public Value TareWeight;
        public Value AdditionalWeight;
        public Value SubstitutionLoad;
        public Value SubstitutionLoadUncertainty;
        public List<Calibrator> Weights;
        public int PointNumber;
        public bool IsCentricPoint;
        public RepeatTypes RepeatType;
    }

    /// <summary>
    /// The item list is created empty and can only be replaced inside the class.
    /// </summary>
    public class ResultPointCheckList : ResultPointBase {
        public List<CheckListResultItem> CheckListItems { get; private set; }
        public string Name { get; set; }

        public ResultPointCheckList () {
            CheckListItems = new List<CheckListResultItem>();
        }
    }
}
