/*
 * Holds the settings of a weighing procedure: four test-point lists, accuracy class, mass mode,
 * error limits, and uncertainty and repeatability options. The constructor creates only the four
 * test-point lists, empty. Every other field keeps its language default until a caller sets it, so
 * each enum field reads as its 0 member, Undefined or UNDEFINED.
 */
namespace DordaLixInterface {
    using System.Collections.Generic;

    public class ProcedureWeighing : ProcedureBase {
        public enum AccuracyClasses {
            UNDEFINED,
            OIML_CLASS_I,
            OIML_CLASS_II,
            OIML_CLASS_III,
            OIML_CLASS_IV,
            HB44_CLASS_I,
            HB44_CLASS_II,
            HB44_CLASS_III,
            HB44_CLASS_IIIL,
            HB44_CLASS_IV,
            CUSTOM
        }

        /// <summary>
        /// Undefined is 0 and the other modes use negative codes, so an unset field reads as
        /// Undefined.
        /// </summary>
        public enum EccentricityUncertaintyModes {
            Undefined,
            NotIncluded = -1,
            FullValue = -2,
            HalfValue = -4
        }

        public enum MassModes {
            Undefined,
            ConventionalMass = -1,
            NominalMass = -2
        }

        /// <summary>
        /// The two formulas are stored as the numbers 2 and 4; Undefined is 0.
        /// </summary>
        public enum NoLoadUncertaintyFormulas {
            Undefined,
            DividedBy2 = 2,
            DividedBy4 = 4
        }

        public enum UncertaintyAtNoLoadPointModes {
            Undefined,
            Zero = 1,
            NoLoadResolution = 2,
            AsOthers = 4
        }

        public ErrorCalcSides ErrorCalcSide;

        public ProcedureWeighing () {
            EccentricityTestPoints = new List<TestPoint>();
            RepeatabilityTestPoints = new List<TestPoint>();
            WeighingTestPoints = new List<TestPoint>();
            MinimumWeightTestPoints = new List<TestPoint>();
        }

        public List<TestPoint> EccentricityTestPoints;
        public List<TestPoint> RepeatabilityTestPoints;
        public List<TestPoint> WeighingTestPoints;
        public List<TestPoint> MinimumWeightTestPoints;
        public TestPointScalabilityModes TestPointScalabilityMode;
        public bool TestPointsOnOutput;
        public AccuracyClasses AccuracyClass;
        public bool ServiceErrors;
        public MassModes MassMode;

        /// <summary>
        /// The constructor does not create this list, unlike the four test-point lists, so it stays
        /// null until assigned.
        /// </summary>
        public List<ErrorLimit> ErrorLimits;

        /// <summary>
        /// Value is a struct, so an unset Value field holds reading 0 with resolution 0, not the
        /// undefined resolution int.MaxValue.
        /// </summary>
        public Value RepeatabilityStdDevError;
        
        // Uncertainty
        public Value MinimumWeightUncertError;
        public int MinimumWeightKValue;
        public bool HysteresisInUncertainty;
        public EccentricityUncertaintyModes EccentricityUncertaintyMode;
        public UncertaintyAtNoLoadPointModes UncertaintyAtNoLoadPointMode;
        public NoLoadUncertaintyFormulas NoLoadUncertaintyFormula;

        //USP41
        public bool USP41Repeatability;
        public Value USP41RepeatabilityAccuracyLimit;
        public Value USP41STDReplacementFactor;
    }
}
