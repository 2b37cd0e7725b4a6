/*
 * Computes measurement errors, uncertainty budgets and scale error limits for one instrument
 * function. The reference side picks which direction of the instrument's relationship, F or G,
 * supplies the correct value and which reading counts as the measured one. AbsMeasErr stores the
 * measured and correct values it used in two fields, so MeasValue and CorrValue reflect only the
 * most recent call. The general uncertainty methods add calibrator module uncertainties (halved),
 * resolution terms, up to four B-type terms and a standard deviation in quadrature. The scale
 * methods build error-limit bands from accuracy-class tables and scale divisions, look up the
 * limit for a load and turn the bands into plot segments, while the settings round-trip through
 * the XML attributes ReferenceSide and DisplayErrorType.
 */
using System;
using System.Collections;
using ValtaRa;
using System.Xml;
using ValtaRa.Constants;
using Algorithms;
using System.Collections.Generic;

namespace ValtaRa
{
    /// <summary>
    /// Marked Serializable, so runtime serialization carries every field, including the attached
    /// instrument function and the last AbsMeasErr values, along with the two settings.
    /// </summary>
    [Serializable]
    public class ErrCalculation
    {
        /// <summary>
        /// Only INPUT, OUTPUT and PROJECTEDINPUT have their own branches in the switches below. The
        /// aliases reuse those three numbers and so take the same branches. UNDEFINED and Sensor
        /// reach the default branches instead: CorrectValue returns 0, AbsMeasErr returns
        /// double.MaxValue, ExpandedUncertainty returns NaN and GetReferenceRange throws.
        /// </summary>
        public enum ReferenceSides
        {
            UNDEFINED = 0,
            INPUT = 1,
            OUTPUT = 2,
            PROJECTEDINPUT = 3,
            // Read by TeldaBex (011): another revision's names of the sides above
            MeasSide = INPUT,
            RefSide = OUTPUT,
            InpPntSide = PROJECTEDINPUT,
            Sensor = 7,
        }

        /// <summary>
        /// The initial OUTPUT is what the parameterless constructor leaves in place. The XML
        /// constructors overwrite it with the parsed attribute.
        /// </summary>
        private ErrCalculation.ReferenceSides referenceSide = ReferenceSides.OUTPUT;
        private ValtaRa.Constants.MeasErrorTypes displayErrorType = MeasErrorTypes.Absolute;

        /// <summary>
        /// Stays null after the parameterless constructor and after the XML constructor that takes
        /// no function, until SetInstrumentFunction runs. The CorrectValue methods and AbsMeasErr
        /// turn a null into NaN, but GetReferenceRange, ExpandedUncertainty, the resolution step of
        /// Uncertainty and the scale division getters dereference it directly.
        /// </summary>
        private InstrumentFunction instruFunc;

        /// <summary>
        /// Correct value from the latest AbsMeasErr call. It is NaN when that call had no
        /// instrument function and 0 when it hit the default branch.
        /// </summary>
        private double _corrValue;

        /// <summary>
        /// Measured value from the latest AbsMeasErr call: y on the OUTPUT side, x on the input
        /// sides, double.MaxValue otherwise.
        /// </summary>
        private double _measValue;

        #region public properties
        public ErrCalculation.ReferenceSides ReferenceSide
        {
            set { referenceSide = value; }
            get { return referenceSide; }
        }

        public MeasErrorTypes DisplayErrorType
        {
            set { displayErrorType = value; }
            get { return displayErrorType; }
        }
        #endregion

        /// <summary>
        /// Lets a caller attach the function after building the object from XML with the
        /// reader-only constructor, or swap it later. Nothing here checks for null.
        /// </summary>
        internal void SetInstrumentFunction(InstrumentFunction instruFunc)
        {
            this.instruFunc = instruFunc;
        }

        #region constructors
        /// <summary>
        /// The body is empty, so the field initializers decide the state: OUTPUT side, Absolute
        /// display type and no instrument function.
        /// </summary>
        public ErrCalculation()
        {
            // instantiate new object with all ReferenceSides pointing to OUTPUT
        }

        /// <summary>
        /// Sets the display type through its property. The property only stores the value, so this
        /// is equivalent to writing the field.
        /// </summary>
        public ErrCalculation(InstrumentFunction instruFunc, ErrCalculation.ReferenceSides instrRefSide, MeasErrorTypes dispErrType)
        {
            // instantiate new object with all until now defined settings

            this.instruFunc = instruFunc;
            this.referenceSide = instrRefSide;
            DisplayErrorType = dispErrType;
        }
        #endregion

        #region reference sides
        /// <summary>
        /// OUTPUT hands back the function's Output and both input sides hand back its Input, each
        /// cast to Range. The cast fails at run time if those members hold something else, and
        /// UNDEFINED or Sensor raise NotSupportedException.
        /// </summary>
        public Range GetReferenceRange()
        {
            if (this.referenceSide == ReferenceSides.OUTPUT)
            {
                return (Range)instruFunc.Output;
            }
            else if (this.referenceSide == ReferenceSides.INPUT || this.referenceSide == ReferenceSides.PROJECTEDINPUT)
            {
                return (Range)instruFunc.Input;
            }
            else throw new NotSupportedException();
        }
        #endregion

        #region Measurement value and correct value for MPE

        public double MeasValue
        {
            get
            {
                return _measValue;
            }
        }
        public double CorrValue
        {
            get
            {
                return _corrValue;
            }
        }
        #endregion

        #region error calculation
        /// <summary>
        /// Turns an x into the correct value on the reference side. OUTPUT uses F(x) and both input
        /// sides use G(x), so the meaning of x depends on ReferenceSide. A missing instrument
        /// function gives NaN.
        /// </summary>
        public double CorrectValue(double x)
        {
            switch (this.referenceSide)
            {
                case ReferenceSides.OUTPUT:
                    if (instruFunc != null)
                    {
                        return instruFunc.Relationship.F(x);
                    }
                    else
                    {
                        return double.NaN;
                    }
                case ReferenceSides.INPUT:
                case ReferenceSides.PROJECTEDINPUT:
                    if (instruFunc != null)
                    {
                        return instruFunc.Relationship.G(x);
                    }
                    else
                    {
                        return double.NaN;
                    }
                // Unlisted sides return 0 rather than NaN, so callers cannot tell this case apart
                // from a true zero by the value alone.
                default:
                    return 0;
            }
        }

        /// <summary>
        /// Mirror of CorrectValue with F and G swapped: OUTPUT applies G to y and both input sides
        /// apply F. Null function gives NaN and unlisted sides give 0.
        /// </summary>
        public double CorrectValueBasedOnOutputValue(double y)
        {
            switch (this.referenceSide)
            {
                case ReferenceSides.OUTPUT:
                    if (instruFunc != null)
                    {
                        return instruFunc.Relationship.G(y);
                    }
                    else
                    {
                        return double.NaN;
                    }
                case ReferenceSides.INPUT:
                case ReferenceSides.PROJECTEDINPUT:
                    if (instruFunc != null)
                    {
                        return instruFunc.Relationship.F(y);
                    }
                    else
                    {
                        return double.NaN;
                    }
                default:
                    return 0;
            }
        }

        /// <summary>
        /// Returns measured minus correct on the chosen side and records both parts for MeasValue
        /// and CorrValue. With OUTPUT, y=20.3 and F(10)=20.0 the result is 0.3. With INPUT, x=10
        /// and G(20.3)=10.15 the result is -0.15. A null instrument function makes the correct
        /// value NaN, and the difference is then NaN too.
        /// </summary>
        public double AbsMeasErr(double y, double x)
        {
            switch (referenceSide)
            {
                case ReferenceSides.OUTPUT:
                    _measValue = y;
                    _corrValue = instruFunc == null ? double.NaN : instruFunc.Relationship.F(x);
                    return _measValue - _corrValue;
                case ReferenceSides.INPUT:
                    _measValue = x;
                    _corrValue = instruFunc == null ? double.NaN : instruFunc.Relationship.G(y);
                    return _measValue - _corrValue;
                // PROJECTEDINPUT takes the same values as INPUT but flips the sign. For x=10 and
                // G(y)=10.15 it returns +0.15 where INPUT returns -0.15.
                case ReferenceSides.PROJECTEDINPUT:
                    _measValue = x;
                    _corrValue = instruFunc == null ? double.NaN : instruFunc.Relationship.G(y);
                    return _corrValue - _measValue;
                // The fallback sets the measured value to double.MaxValue and the correct value to
                // 0, so the returned error is double.MaxValue.
                default:
                    _measValue = double.MaxValue;
                    _corrValue = 0;
                    return _measValue - _corrValue;
            }
        }
        #endregion
        #region uncertainty calculations
        #region expanded uncertainty
        /// <summary>
        /// Builds the expanded (×2) uncertainty of one calibration point. Side totals from
        /// Uncertainty are used only to find a sensitivity coefficient by central difference
        /// through F or G. The individual module, resolution, B-type and standard-deviation terms
        /// are then added in quadrature, with the coefficient applied to the non-reference side.
        /// The return value is NaN on bad reading status, on an unlisted side, or when the combined
        /// sum is exactly zero.
        /// </summary>
        public Value ExpandedUncertainty(Variable InputVar, Variable OutputVar, UncertaintyVariable InputBTypeUncert, UncertaintyVariable OutputBTypeUncert, Value stdDeviation)
        {
            // An error status on either variable ends the calculation before any instrument data
            // is read.
            if (InputVar.ReadingStatus != ReadingStatuses.NoError
                || OutputVar.ReadingStatus != ReadingStatuses.NoError) return new Value(double.NaN, Value.UseAwayFromZeroRounding);

            List<Value> inputModuleUncertainty = InputVar.ModuleUncertainty;
            List<Value> outputModuleUncertainty = OutputVar.ModuleUncertainty;

            Value inputReading = InputVar.Value;
            Value outputReading = OutputVar.Value;

            Value inputUncertTotal;
            Value outputUncertTotal;

            // The eight B-type slots default to 0, so absent or illegal entries drop out of the
            // quadrature sum instead of making it NaN.
            double inputBType1 = 0.0;
            double inputBType2 = 0.0;
            double inputBType3 = 0.0;
            double inputBType4 = 0.0;
            double outputBType1 = 0.0;
            double outputBType2 = 0.0;
            double outputBType3 = 0.0;
            double outputBType4 = 0.0;
            double stdDev = 0.0;
            // An illegal standard deviation is treated as 0, not as a failure.
            if (!stdDeviation.IsIllegalValue) stdDev = stdDeviation.RawReading;

            /* combine input B-type uncertainties and input calibrator uncertainties to a total uncertainty of the input variable */
            if (InputBTypeUncert != null)
            {
                // The input total is a standard uncertainty (bExpand false) built from module
                // values and B-types with no resolution term. Its raw reading becomes the
                // half-width of the central difference in the OUTPUT case.
                inputUncertTotal = this.Uncertainty(false, inputModuleUncertainty, new Value(double.NaN, Value.UseAwayFromZeroRounding), InputBTypeUncert, ReadingStatuses.NoError, InputVar.RoundAwayFromZero);
                if (!InputBTypeUncert.Uncertainty1.IsIllegalValue) inputBType1 = InputBTypeUncert.Uncertainty1.RawReading;
                if (!InputBTypeUncert.Uncertainty2.IsIllegalValue) inputBType2 = InputBTypeUncert.Uncertainty2.RawReading;
                if (!InputBTypeUncert.Uncertainty3.IsIllegalValue) inputBType3 = InputBTypeUncert.Uncertainty3.RawReading;
                if (!InputBTypeUncert.Uncertainty4.IsIllegalValue) inputBType4 = InputBTypeUncert.Uncertainty4.RawReading;
            }
            else
            {
                // A fresh UncertaintyVariable replaces a null B-type set so that Uncertainty still
                // gets an object.
                inputUncertTotal = this.Uncertainty(false, inputModuleUncertainty, new Value(double.NaN, Value.UseAwayFromZeroRounding), new UncertaintyVariable(), ReadingStatuses.NoError, InputVar.RoundAwayFromZero);
            }

            Value OutputReadingOUTPUTRES;

            #region create reading uncertainty from resolution
            // Only analog and digital readouts get a resolution term. It is computed by
            // Uncertainty with no module list and no B-types, so it equals resolution/√12; a
            // resolution of 0.1 gives about 0.02887. The required resolution is used when defined;
            // otherwise a Value is built from the reading's ToPrecisionString text.
            if (instruFunc.Output.Category == Categories.AnalogReadOut || instruFunc.Output.Category == Categories.DigitalReadOut)
            {
                OutputReadingOUTPUTRES =
                    this.Uncertainty(false
                                , null
                                , (instruFunc.Output.RequiredResolutionDefined) ? (new Value(instruFunc.Output.RequiredResolution, OutputVar.RoundAwayFromZero)) : (new Value(outputReading.ToPrecisionString(), OutputVar.RoundAwayFromZero))
                                , new UncertaintyVariable()
                                , ReadingStatuses.NoError, OutputVar.RoundAwayFromZero);
            }
            else
            {
                // Other output categories mark the resolution term as illegal, and the combination
                // step then leaves resolutionUncert at 0.
                OutputReadingOUTPUTRES = new Value(double.NaN, Value.UseAwayFromZeroRounding);
            }
            #endregion

            /* combine output B-type uncertainties, output calibrator uncertainties and read out device uncertainty to a total uncertainty of the reference variable */
            if (OutputBTypeUncert != null)
            {
                if (instruFunc.Output.Category == Categories.AnalogReadOut || instruFunc.Output.Category == Categories.DigitalReadOut)
                {
                    // With no output module values the total is just the resolution term, and the
                    // output B-types are not part of it. They are still copied below into the
                    // quadrature sum.
                    if (outputModuleUncertainty == null || outputModuleUncertainty.Count == 0)
                        //just use the reading uncertainty based on the resolution
                        outputUncertTotal = OutputReadingOUTPUTRES;
                    else outputUncertTotal =
                            this.Uncertainty(false
                                        , outputModuleUncertainty
                                        , (instruFunc.Output.RequiredResolutionDefined) ?
                                                (new Value(instruFunc.Output.RequiredResolution, OutputVar.RoundAwayFromZero))
                                                : (new Value(outputReading.ToPrecisionString(), OutputVar.RoundAwayFromZero))
                                        , OutputBTypeUncert
                                        , ReadingStatuses.NoError, OutputVar.RoundAwayFromZero);
                }
                else
                {
                    // Non-readout outputs with B-types combine module values and B-types with no
                    // resolution term.
                    outputUncertTotal =
                        this.Uncertainty(false, outputModuleUncertainty, new Value(double.NaN, Value.UseAwayFromZeroRounding), OutputBTypeUncert, ReadingStatuses.NoError, OutputVar.RoundAwayFromZero);
                }
                if (!OutputBTypeUncert.Uncertainty1.IsIllegalValue) outputBType1 = OutputBTypeUncert.Uncertainty1.RawReading;
                if (!OutputBTypeUncert.Uncertainty2.IsIllegalValue) outputBType2 = OutputBTypeUncert.Uncertainty2.RawReading;
                if (!OutputBTypeUncert.Uncertainty3.IsIllegalValue) outputBType3 = OutputBTypeUncert.Uncertainty3.RawReading;
                if (!OutputBTypeUncert.Uncertainty4.IsIllegalValue) outputBType4 = OutputBTypeUncert.Uncertainty4.RawReading;
            }
            else if (instruFunc.Output.Category == Categories.AnalogReadOut || instruFunc.Output.Category == Categories.DigitalReadOut)
            {
                // A readout with no output B-types uses the resolution term alone as the output
                // total.
                outputUncertTotal = OutputReadingOUTPUTRES;
            }
            else
            {
                // The remaining case combines only the output module values. If that list is empty
                // this yields NaN, and the INPUT branch then falls back to a sensitivity of 1.
                outputUncertTotal =
                    this.Uncertainty(false, outputModuleUncertainty, new Value(double.NaN, Value.UseAwayFromZeroRounding), new UncertaintyVariable(), ReadingStatuses.NoError, OutputVar.RoundAwayFromZero);
            }

            #region combine input and output uncertainties according to EA-4/02, formula (3a) and (3b)

            double sensitivityCoefficient;
            double inputModuleSum = 0.0;
            double outputModuleSum = 0.0;
            double resolutionUncert = 0.0;
            double totalUncert = 0.0;

            ErrCalculation.ReferenceSides referenceSide;
            referenceSide = this.referenceSide;

            // A local copy of ReferenceSide is switched on. A Sensor or UNDEFINED side reaches the
            // NaN default.
            switch (referenceSide)
            {
                #region output is reference
                // Output as reference: input terms are scaled by c = (F(x+u) − F(x−u)) / 2u, with
                // u the input total. For F(x)=2x+1, x=10 and u=0.1, c = (21.2−20.8)/0.2 = 2. With
                // u zero or illegal, c is 1.
                case ReferenceSides.OUTPUT:
                    {
                        /* determine sensitivity coefficient */

                        if (!inputUncertTotal.IsIllegalValue && inputUncertTotal.RawReading != 0)
                        {
                            // This branch runs only when the input total is usable and nonzero, so
                            // the division below never uses a zero half-width. Relationship must
                            // be an XmtrFunction here or the cast throws.
                            double lowerValue = ((XmtrFunction)instruFunc.Relationship).F(inputReading.Reading - inputUncertTotal.RawReading);
                            sensitivityCoefficient = (((XmtrFunction)instruFunc.Relationship).F(inputReading.Reading + inputUncertTotal.RawReading) - lowerValue) / (2 * inputUncertTotal.RawReading);
                        }
                        else sensitivityCoefficient = 1;

                        /* process input uncertainties */
                        if (inputModuleUncertainty != null)
                        {
                            // Module values are halved, then scaled by c and squared. Illegal
                            // entries are skipped rather than failing the point.
                            foreach (Value value in inputModuleUncertainty)
                            {
                                if (!value.IsIllegalValue)
                                    inputModuleSum += Math.Pow(sensitivityCoefficient * value.Reading / 2, 2);
                            }
                        }

                        /* process output uncertainties */
                        if (outputModuleUncertainty != null)
                        {
                            // Output module values are halved but not scaled, because the output
                            // is the reference here.
                            foreach (Value value in outputModuleUncertainty)
                            {
                                if (!value.IsIllegalValue)
                                    outputModuleSum += Math.Pow(value.Reading / 2, 2);
                            }
                        }

                        /* -> combine the output type B uncertainties
                         * -> combine the output reading uncertainty due to the resolution and the calibrator uncertainties
                         * -> combine the input type B uncertainties
                         */

                        if (!OutputReadingOUTPUTRES.IsIllegalValue)
                            resolutionUncert = OutputReadingOUTPUTRES.Reading;

                        /* calculate total output uncertainty */
                        totalUncert = 2 * Math.Sqrt(
                            inputModuleSum +
                            Math.Pow(sensitivityCoefficient * inputBType1, 2) +
                            Math.Pow(sensitivityCoefficient * inputBType2, 2) +
                            Math.Pow(sensitivityCoefficient * inputBType3, 2) +
                            Math.Pow(sensitivityCoefficient * inputBType4, 2) +
                            outputModuleSum +
                            Math.Pow(resolutionUncert, 2) +
                            Math.Pow(outputBType1, 2) +
                            Math.Pow(outputBType2, 2) +
                            Math.Pow(outputBType3, 2) +
                            Math.Pow(outputBType4, 2) +
                            Math.Pow(stdDev, 2)
                            );
                        // Example: input module [0.02], output module [0.04], c=2 and every other
                        // term 0. The input part is (2·0.01)² = 0.0004 and the output part is
                        // 0.02² = 0.0004, giving 2·√0.0008 ≈ 0.0566. An exact zero sum is reported
                        // as NaN.
                        if (totalUncert != 0)
                            return new Value(totalUncert, InputVar.RoundAwayFromZero && OutputVar.RoundAwayFromZero);
                        else
                            return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                    }
                #endregion
                #region input or projected input is reference
                // Input as reference: the output-side terms are scaled by c = (G(y+u) − G(y−u)) /
                // 2u. Here y = F(x) at the input reading and u is the output total. If G were
                // (y−1)/2, c would be 0.5.
                case ReferenceSides.INPUT:
                case ReferenceSides.PROJECTEDINPUT:
                    {
                        if (!outputUncertTotal.IsIllegalValue && outputUncertTotal.RawReading != 0)
                        {
                            // The output value is recomputed from the input reading through F, not
                            // taken from the output reading. This keeps the centre of the
                            // difference on the instrument's relationship.
                            double outputValue = ((XmtrFunction)instruFunc.Relationship).F(inputReading.Reading);
                            double lowerValue;

                            lowerValue = ((XmtrFunction)instruFunc.Relationship)
                                .G(outputValue - outputUncertTotal.RawReading);
                            sensitivityCoefficient = (((XmtrFunction)instruFunc.Relationship)
                                .G(outputValue + outputUncertTotal.RawReading) - lowerValue) / (2 * outputUncertTotal.RawReading);
                        }
                        else sensitivityCoefficient = 1;

                        if (inputModuleUncertainty != null)
                        {
                            foreach (Value value in inputModuleUncertainty)
                            {
                                if (!value.IsIllegalValue)
                                    inputModuleSum += Math.Pow(value.Reading / 2, 2);
                            }
                        }

                        if (outputModuleUncertainty != null)
                        {
                            foreach (Value value in outputModuleUncertainty)
                            {
                                if (!value.IsIllegalValue)
                                    outputModuleSum += Math.Pow(sensitivityCoefficient * value.Reading / 2, 2);
                            }
                        }
                        if (!OutputReadingOUTPUTRES.IsIllegalValue)
                            resolutionUncert = OutputReadingOUTPUTRES.Reading;

                        // Mirrors the OUTPUT formula: input B-types and module values enter
                        // unscaled, while the resolution term, output module values and output
                        // B-types are multiplied by c. The standard deviation is never scaled in
                        // either branch.
                        totalUncert = 2 * Math.Sqrt(
                            inputModuleSum +
                            Math.Pow(inputBType1, 2) +
                            Math.Pow(inputBType2, 2) +
                            Math.Pow(inputBType3, 2) +
                            Math.Pow(inputBType4, 2) +
                            outputModuleSum +
                            Math.Pow(sensitivityCoefficient * resolutionUncert, 2) +
                            Math.Pow(sensitivityCoefficient * outputBType1, 2) +
                            Math.Pow(sensitivityCoefficient * outputBType2, 2) +
                            Math.Pow(sensitivityCoefficient * outputBType3, 2) +
                            Math.Pow(sensitivityCoefficient * outputBType4, 2) +
                            Math.Pow(stdDev, 2));
                        if (totalUncert != 0)
                            return new Value(totalUncert, InputVar.RoundAwayFromZero && OutputVar.RoundAwayFromZero);
                        else
                            return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                    }
                #endregion
                // UNDEFINED and Sensor give NaN, even though the side totals were already computed
                // above.
                default:
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);
            }
            #endregion

        }
        #endregion

        #region switch to expanded uncertainty

        /// <summary>
        /// Combines one variable's module values (halved), four B-types and a standard deviation in
        /// quadrature. The result is multiplied by 2 when bExpand is set. Example: module [0.1] and
        /// stdDev 0.03 give √(0.0025+0.0009) ≈ 0.0583, or about 0.1166 when expanded.
        /// </summary>
        public Value SwitchExpandedUncertainty(bool bExpand, Variable switchVar, UncertaintyVariable BTypeUncert, Value stdDeviation)
        {

            if (switchVar.ReadingStatus != ReadingStatuses.NoError) return new Value(double.NaN, Value.UseAwayFromZeroRounding);

            List<Value> moduleUncertainty = switchVar.ModuleUncertainty;

            double coverageFactor = 1, stdDev = 0, moduleSum = 0;

            if (bExpand) coverageFactor = 2; // expanded uncertainty else make uncertainty standard uncertainty



            if (moduleUncertainty != null)
            {
                foreach (Value value in moduleUncertainty)
                {
                    if (!value.IsIllegalValue)
                        moduleSum += Math.Pow(value.Reading / 2, 2);
                }
            }
            if (!stdDeviation.IsIllegalValue) stdDev = stdDeviation.RawReading;

            double bType1 = 0, bType2 = 0, bType3 = 0, bType4 = 0;

            if (BTypeUncert != null)
            {
                if (!BTypeUncert.Uncertainty1.IsIllegalValue) bType1 = BTypeUncert.Uncertainty1.RawReading;
                if (!BTypeUncert.Uncertainty2.IsIllegalValue) bType2 = BTypeUncert.Uncertainty2.RawReading;
                if (!BTypeUncert.Uncertainty3.IsIllegalValue) bType3 = BTypeUncert.Uncertainty3.RawReading;
                if (!BTypeUncert.Uncertainty4.IsIllegalValue) bType4 = BTypeUncert.Uncertainty4.RawReading;
            }

            // If every contribution is exactly zero the method returns NaN rather than a zero
            // uncertainty.
            if (moduleSum != 0 || stdDev != 0 || bType1 != 0 || bType2 != 0 || bType3 != 0 || bType4 != 0)
            {
                return new Value(coverageFactor * Math.Sqrt(moduleSum
                    + Math.Pow(bType1, 2) + Math.Pow(bType2, 2) + Math.Pow(bType3, 2) + Math.Pow(bType4, 2) + Math.Pow(stdDev, 2))
                    , switchVar.RoundAwayFromZero);
            }
            else return new Value(double.NaN, Value.UseAwayFromZeroRounding);
        }

        #endregion

        #region uncertainty
        /// <summary>
        /// Combines calibrator values, a reading resolution and four B-types into one standard
        /// uncertainty, or an expanded one when bExpand is set. Example with bExpand false:
        /// calibrator [0.2], resolution 0.1 and B1 0.05 give √(0.01 + 0.01/12 + 0.0025) ≈ 0.1155. A
        /// non-NoError status returns NaN at once.
        /// </summary>
        public Value Uncertainty(
            bool bExpand, List<Value> calibratorUncertaintyList, Value readingResolution,
            UncertaintyVariable BTypeUncert, ReadingStatuses readingStatus, bool bRoundAwayFromZero)
        {
            if (readingStatus != ReadingStatuses.NoError) return new Value(double.NaN, Value.UseAwayFromZeroRounding);

            ArrayList normalizedCalibratorUncertainty = new ArrayList();
            double resolution = 0;
            double coverageFactor = 1, resolutionDivisor = 12;
            if (bExpand) coverageFactor = 2; // expanded uncertainty else make uncertainty standard uncertainty

            /* process the module uncertainty list */
            if (calibratorUncertaintyList != null)
            {
                // A single illegal calibrator value makes the whole result NaN. This is stricter
                // than ExpandedUncertainty, which skips such entries.
                foreach (Value value in calibratorUncertaintyList)
                {
                    if (!value.IsIllegalValue)
                        normalizedCalibratorUncertainty.Add(value.Reading);
                    else
                        return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
            }

            /* process the required resolution */
            if (!readingResolution.IsIllegalValue)
            {
                // A legal resolution means instruFunc.Output is read for its category, so an
                // instrument function must be attached before passing one. An illegal resolution
                // keeps the term at 0.
                resolution = readingResolution.Reading;

                /* determine the divisor for the resolution when processing the uncertainty.
                 * 12d is the divisor for a rectangular distribution of the resolution.
                 */
                if (instruFunc.Output.Category == Categories.AnalogReadOut)
                    resolutionDivisor = 12d;
                else if (instruFunc.Output.Category == Categories.DigitalReadOut
                    || instruFunc.Output.Category == Categories.DigitalVariable)
                    resolutionDivisor = 12d;
            }

            double bType1 = 0, bType2 = 0, bType3 = 0, bType4 = 0;

            /* process the uncertainty list */
            if (BTypeUncert != null)
            {
                if (!BTypeUncert.Uncertainty1.IsIllegalValue) bType1 = BTypeUncert.Uncertainty1.RawReading;
                if (!BTypeUncert.Uncertainty2.IsIllegalValue) bType2 = BTypeUncert.Uncertainty2.RawReading;
                if (!BTypeUncert.Uncertainty3.IsIllegalValue) bType3 = BTypeUncert.Uncertainty3.RawReading;
                if (!BTypeUncert.Uncertainty4.IsIllegalValue) bType4 = BTypeUncert.Uncertainty4.RawReading;
            }

            /* calculate normalized quadratic calibrator uncertainty sum */
            double calibratorSum = 0;
            // Calibrator values are halved before squaring, then joined in the root with
            // resolution²/12 and the squared B-types. When all inputs are zero the result is NaN
            // instead of 0.
            foreach (double calibratorUncertainty in normalizedCalibratorUncertainty)
            {
                //all calibrator uncertainties are expanded uncertainties, we need standard uncertainty
                calibratorSum += Math.Pow((calibratorUncertainty / 2), 2);
            }

            /* calculate total uncertainty */
            if (
                calibratorSum != 0 || resolution != 0 ||
                bType1 != 0 || bType2 != 0 || bType3 != 0 || bType4 != 0)
                return new Value(coverageFactor * Math.Sqrt(calibratorSum
                    + Math.Pow(resolution, 2) / resolutionDivisor
                    + Math.Pow(bType1, 2) + Math.Pow(bType2, 2) + Math.Pow(bType3, 2) + Math.Pow(bType4, 2)),
                    bRoundAwayFromZero);
            else return new Value(double.NaN, Value.UseAwayFromZeroRounding);
        }
        #endregion

        #region uncertainty for scales
        /// <summary>
        /// Adds the legal module values and the substitution load value linearly, then combines
        /// that sum with the four B-types in quadrature. Example: module [0.01, 0.02], substitution
        /// 0.005 and B1 0.01 give √(0.035² + 0.01²) ≈ 0.0364. The coverage factor is not applied.
        /// </summary>
        public Value ScaleLoadUncertainty(
            CalnProcedureScale calProcedure, ResultPointScale curPoint, ArrayList modUncert,
            double substitutionLoadUncertainty, UncertaintyVariable BTypeUncert, bool bRoundAwayFromZero)
        {
            if (curPoint.InputVar.ReadingStatus != ReadingStatuses.NoError) return new Value(double.NaN, Value.UseAwayFromZeroRounding);

            Value uncert;
            // A point with a nonzero load always proceeds. A zero load proceeds only in AsOthers
            // mode; otherwise the result is NaN.
            if (((double)curPoint.InputVar.Value) != 0 ||
                ((double)curPoint.InputVar.Value) == 0 &&
                calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.AsOthers)
            {
                try
                {
                    double bType1 = 0, bType2 = 0, bType3 = 0, bType4 = 0, substitutionUncert = 0;
                    // Double.Equals treats NaN as equal to NaN, so a NaN substitution value is
                    // detected here and counted as 0.
                    if (!substitutionLoadUncertainty.Equals(double.NaN))
                        substitutionUncert = substitutionLoadUncertainty;

                    double moduleSum = 0;
                    // A null modUncert throws inside the try, and the catch turns that into a NaN
                    // result.
                    foreach (Value value in modUncert)
                    {
                        if (!value.IsIllegalValue)
                            moduleSum += value.RawReading;
                    }
                    moduleSum += substitutionUncert;

                    if (BTypeUncert != null)
                    {
                        if (!BTypeUncert.Uncertainty1.IsIllegalValue) bType1 = BTypeUncert.Uncertainty1.RawReading;
                        if (!BTypeUncert.Uncertainty2.IsIllegalValue) bType2 = BTypeUncert.Uncertainty2.RawReading;
                        if (!BTypeUncert.Uncertainty3.IsIllegalValue) bType3 = BTypeUncert.Uncertainty3.RawReading;
                        if (!BTypeUncert.Uncertainty4.IsIllegalValue) bType4 = BTypeUncert.Uncertainty4.RawReading;
                    }

                    uncert = new Value(
                        Math.Sqrt(Math.Pow(moduleSum, 2) + Math.Pow(bType1, 2)
                        + Math.Pow(bType2, 2) + Math.Pow(bType3, 2) + Math.Pow(bType4, 2)),
                        bRoundAwayFromZero);
                }
                catch
                {
                    uncert = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
            }
            else
            {
                return new Value(double.NaN, Value.UseAwayFromZeroRounding);
            }
            return uncert;
        }

        /// <summary>
        /// Combines up to nine contributions in quadrature, all read from the point or its B-types.
        /// At a zero load in NoLoadResolution mode, only the no-load resolution term is included.
        /// In AsOthers mode every term is included, and in other modes a zero load gives NaN.
        /// </summary>
        public Value ScaleDisplayUncertainty(
            CalnProcedureScale calProcedure, ResultPointScale curPoint,
            UncertaintyVariable BTypeUncert, bool bRoundAwayFromZero)
        {
            if (curPoint.InputVar.ReadingStatus != ReadingStatuses.NoError) return new Value(double.NaN, Value.UseAwayFromZeroRounding);

            Value uncert;
            // The outer test admits both AsOthers and NoLoadResolution at zero load. The inner
            // tests below then narrow the NoLoadResolution case to the single no-load term.
            if (((double)curPoint.InputVar.Value) != 0 // regardless of all parameters uncertainty exist
                || ((double)curPoint.InputVar.Value) == 0 &&
                (calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.AsOthers
                || calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.NoLoadResolution))
            {
                try
                {
                    double bType1 = 0, bType2 = 0, bType3 = 0, bType4 = 0, noLoadResolution = 0, loadResolution = 0, eccentricity = 0, repeatability = 0, hysteresis = 0;
                    // Each term defaults to 0 and is read only when legal, so an illegal component
                    // drops out of the sum instead of poisoning it.
                    if (!curPoint.NoLoadResolutionUncertainty.IsIllegalValue)
                        noLoadResolution = (double)curPoint.NoLoadResolutionUncertainty;
                    if (!curPoint.LoadResolutionUncertainty.IsIllegalValue)
                        if (((double)curPoint.InputVar.Value) != 0 ||
                            ((double)curPoint.InputVar.Value) == 0 &&
                             calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.AsOthers)
                            loadResolution = (double)curPoint.LoadResolutionUncertainty;

                    if (!curPoint.EccentricityUncertainty.IsIllegalValue)
                        if (((double)curPoint.InputVar.Value) != 0 ||
                            ((double)curPoint.InputVar.Value) == 0 &&
                             calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.AsOthers)
                            eccentricity = (double)curPoint.EccentricityUncertainty;

                    if (!curPoint.RepeatabilityUncertainty.IsIllegalValue)
                        if (((double)curPoint.InputVar.Value) != 0 ||
                            ((double)curPoint.InputVar.Value) == 0 &&
                             calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.AsOthers)
                            repeatability = (double)curPoint.RepeatabilityUncertainty;

                    if (!curPoint.HysteresisUncertainty.IsIllegalValue)
                        if (((double)curPoint.InputVar.Value) != 0 ||
                            ((double)curPoint.InputVar.Value) == 0 &&
                             calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.AsOthers)
                            hysteresis = (double)curPoint.HysteresisUncertainty;

                    if (BTypeUncert != null)
                    {
                        if (!BTypeUncert.Uncertainty1.IsIllegalValue)
                            if (((double)curPoint.InputVar.Value) != 0 ||
                                ((double)curPoint.InputVar.Value) == 0 &&
                                 calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.AsOthers)
                                bType1 = BTypeUncert.Uncertainty1.RawReading;

                        if (!BTypeUncert.Uncertainty2.IsIllegalValue)
                            if (((double)curPoint.InputVar.Value) != 0 ||
                                ((double)curPoint.InputVar.Value) == 0 &&
                                 calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.AsOthers)
                                bType2 = BTypeUncert.Uncertainty2.RawReading;

                        if (!BTypeUncert.Uncertainty3.IsIllegalValue)
                            if (((double)curPoint.InputVar.Value) != 0 ||
                                ((double)curPoint.InputVar.Value) == 0 &&
                                 calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.AsOthers)
                                bType3 = BTypeUncert.Uncertainty3.RawReading;

                        if (!BTypeUncert.Uncertainty4.IsIllegalValue)
                            if (((double)curPoint.InputVar.Value) != 0 ||
                                ((double)curPoint.InputVar.Value) == 0 &&
                                 calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.AsOthers)
                                bType4 = BTypeUncert.Uncertainty4.RawReading;
                    }

                    // Example at a nonzero load: no-load 0.003, load 0.003 and repeatability 0.004
                    // give √(0.000009+0.000009+0.000016) ≈ 0.00583. Exceptions from the casts or
                    // property reads end in NaN.
                    uncert =
                        new Value(
                        Math.Sqrt(Math.Pow(noLoadResolution, 2)
                        + Math.Pow(loadResolution, 2) + Math.Pow(eccentricity, 2) + Math.Pow(repeatability, 2) + Math.Pow(hysteresis, 2)
                        + Math.Pow(bType1, 2) + Math.Pow(bType2, 2) + Math.Pow(bType3, 2) + Math.Pow(bType4, 2)),
                        bRoundAwayFromZero);
                }
                catch
                {
                    uncert = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
            }
            else
            {
                return new Value(double.NaN, Value.UseAwayFromZeroRounding);
            }
            return uncert;
        }

        /// <summary>
        /// Picks a repeatability value for the current load from the repeatability test. Loads
        /// below the smallest tested load use the smallest, and loads above the largest use the
        /// largest. Loads in between compute both neighbours and take the larger value. Example:
        /// tested loads 100 and 500 with a current load of 300 evaluate both and keep the larger.
        /// </summary>
        public Value ScaleRepeatabilityUncertainty(
            CalnProcedureScale calProcedure, ResultPointScale curPoint,
            CalnRepeatResult repeatabilityRepeat)
        {
            if (curPoint.InputVar.ReadingStatus != ReadingStatuses.NoError) return new Value(double.NaN, Value.UseAwayFromZeroRounding);

            Value retValue;
            if (((double)curPoint.InputVar.Value) != 0 ||
                ((double)curPoint.InputVar.Value) == 0 &&
                calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.AsOthers)
            {
                try
                {
                    bool bFirst = true;
                    ArrayList uniqueMeasResults = new ArrayList();
                    Value lastMeasResult = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                    // Only consecutive valid points with the same input are merged. Tested loads
                    // 100,100,500,500,100 give [100,500,100], so a load that returns later is
                    // listed twice.
                    foreach (ResultPointScale rp in repeatabilityRepeat.ResultPoints)
                    {
                        if (rp.IsValid)
                        {
                            if (!bFirst)
                            {
                                if (((double)lastMeasResult) != rp.InputVar.Value.Reading)
                                {
                                    uniqueMeasResults.Add(lastMeasResult);
                                }
                            }
                            lastMeasResult = rp.InputVar.Value;
                            bFirst = false;
                        }
                    }
                    // The final run of equal loads is added after the loop because the loop only
                    // adds a run when the next one begins. With no valid points, lastMeasResult
                    // stays an illegal NaN and nothing is added.
                    if (!lastMeasResult.IsIllegalValue)
                    {
                        uniqueMeasResults.Add(lastMeasResult);
                    }
                    // A single tested load is used for every current load, whatever its size.
                    if (uniqueMeasResults.Count == 1)
                    {
                        retValue = this.RepeatabilityCalculation((Value)uniqueMeasResults[0], (ResultPointsListScale)repeatabilityRepeat.ResultPoints, repeatabilityRepeat.GetEventResult().RoundAwayFromZero);
                    }
                    else
                    {
                        // Minimum and maximum are seeded from the first entry through bFirst. The
                        // MaxValue/MinValue starting values therefore never win.
                        Value minTestPoint = new Value(double.MaxValue, Value.UseAwayFromZeroRounding);
                        Value maxTestPoint = new Value(double.MinValue, Value.UseAwayFromZeroRounding);
                        bFirst = true;
                        foreach (Value testPnt in uniqueMeasResults)
                        {
                            if (bFirst || testPnt.Reading < minTestPoint.Reading)
                            {
                                minTestPoint = testPnt;
                            }
                            if (bFirst || testPnt.Reading > maxTestPoint.Reading)
                            {
                                maxTestPoint = testPnt;
                            }
                            bFirst = false;
                        }
                        // Equality with the smallest or largest tested load is handled by these
                        // edge branches, so the neighbour search runs only strictly between them.
                        if (curPoint.InputVar.Value.Reading <= minTestPoint.Reading)
                        {
                            retValue = this.RepeatabilityCalculation(minTestPoint, (ResultPointsListScale)repeatabilityRepeat.ResultPoints, repeatabilityRepeat.GetEventResult().RoundAwayFromZero);
                        }
                        else if (curPoint.InputVar.Value.Reading >= maxTestPoint.Reading)
                        {
                            retValue = this.RepeatabilityCalculation(maxTestPoint, (ResultPointsListScale)repeatabilityRepeat.ResultPoints, repeatabilityRepeat.GetEventResult().RoundAwayFromZero);
                        }
                        else
                        {
                            // The neighbour search keeps the closest tested load at or below the
                            // current load and the closest at or above it. The first qualifying
                            // entry on each side seeds the search through its flag.
                            Value minHigherTestPoint = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                            Value minLowerTestPoint = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                            bool bFirstHigher = true;
                            bool bFirstLower = true;
                            double absDiffHigher = 0;
                            double absDiffLower = 0;
                            foreach (Value testPnt in uniqueMeasResults)
                            {
                                if (testPnt.Reading <= curPoint.InputVar.Value.Reading)
                                {
                                    if (bFirstLower || Math.Abs(absDiffLower) > Math.Abs(curPoint.InputVar.Value.Reading - testPnt.Reading))
                                    {
                                        absDiffLower = curPoint.InputVar.Value.Reading - testPnt.Reading;
                                        minLowerTestPoint = testPnt;
                                    }
                                    bFirstLower = false;
                                }
                                if (testPnt.Reading >= curPoint.InputVar.Value.Reading)
                                {
                                    if (bFirstHigher || Math.Abs(absDiffHigher) > Math.Abs(curPoint.InputVar.Value.Reading - testPnt.Reading))
                                    {
                                        absDiffHigher = curPoint.InputVar.Value.Reading - testPnt.Reading;
                                        minHigherTestPoint = testPnt;
                                    }
                                    bFirstHigher = false;
                                }
                            }
                            // When the current load equals a tested load, both neighbours are the
                            // same entry and only one calculation runs.
                            if (minLowerTestPoint.Equals(minHigherTestPoint))
                            {
                                retValue = this.RepeatabilityCalculation(minLowerTestPoint, (ResultPointsListScale)repeatabilityRepeat.ResultPoints, repeatabilityRepeat.GetEventResult().RoundAwayFromZero);
                            }
                            else
                            {
                                Value lowerRepeatability = this.RepeatabilityCalculation(minLowerTestPoint, (ResultPointsListScale)repeatabilityRepeat.ResultPoints, repeatabilityRepeat.GetEventResult().RoundAwayFromZero);
                                Value higherRepeatability = this.RepeatabilityCalculation(minHigherTestPoint, (ResultPointsListScale)repeatabilityRepeat.ResultPoints, repeatabilityRepeat.GetEventResult().RoundAwayFromZero);
                                // Between two tested loads the larger repeatability wins. For 0.02
                                // at 100 and 0.05 at 500, a load of 300 gets 0.05.
                                if (lowerRepeatability.Reading > higherRepeatability.Reading)
                                {
                                    retValue = lowerRepeatability;
                                }
                                else
                                {
                                    retValue = higherRepeatability;
                                }
                            }
                        }
                    }
                }
                catch
                {
                    retValue = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
            }
            else
            {
                return new Value(double.NaN, Value.UseAwayFromZeroRounding);
            }
            return retValue;
        }

        /// <summary>
        /// Collects the valid points whose input equals the tested load, then derives the spread of
        /// their corrected outputs. Four or more points give a sample standard deviation and two or
        /// three give half the range. Fewer points, or any exception, give 0.
        /// </summary>
        public Value RepeatabilityCalculation(Value repeatTestPoint, ResultPointsListScale repeatabilityPoints, bool bRoundAwayFromZero)
        {
            try
            {
                //determine how often the equal test points were used to determine the repeatability
                bool bFirst = true;
                int equalTestPointCount = 0;
                foreach (ResultPointScale rp in repeatabilityPoints)
                {
                    if (rp.IsValid)
                    {
                        // Matching relies on Value.Equals between the point's input and the tested
                        // load, not on a tolerance.
                        if (rp.InputVar.Value.Equals(repeatTestPoint))
                        {
                            equalTestPointCount++;
                        }
                    }
                }

                // Four or more matches give the n−1 standard deviation. Outputs 10.0, 10.2, 10.1
                // and 9.9 have mean 10.05, squared deviations summing to 0.05 and √(0.05/3) ≈
                // 0.129. The count is rebuilt during the summing pass so the mean and the divisor
                // use the same set.
                if (equalTestPointCount > 3)
                {
                    double dSum = 0;
                    double avgValue = 0;
                    equalTestPointCount = 0;
                    foreach (ResultPointScale rp in repeatabilityPoints)
                    {
                        if (rp.IsValid)
                        {
                            if (rp.InputVar.Value.Equals(repeatTestPoint))
                            {
                                dSum += rp.CorrectedOutput.RawReading;
                                equalTestPointCount++;
                            }
                        }
                    }

                    avgValue = dSum / equalTestPointCount;

                    dSum = 0;
                    foreach (ResultPointScale rp in repeatabilityPoints)
                    {
                        if (rp.IsValid)
                        {
                            if (rp.InputVar.Value.Equals(repeatTestPoint))
                            {
                                dSum += Math.Pow(rp.CorrectedOutput.RawReading - avgValue, 2);
                            }
                        }
                    }
                    //return standard deviation
                    return new Value(Math.Sqrt(dSum / (equalTestPointCount - 1)), bRoundAwayFromZero);
                }
                else if (equalTestPointCount > 1)
                {
                    // Two or three matches give half the spread between the extreme outputs.
                    // Outputs 10.0 and 10.4 give 0.2.
                    double maxValue = 0;
                    double minValue = 0;
                    bFirst = true;
                    foreach (ResultPointScale rp in repeatabilityPoints)
                    {
                        if (rp.IsValid)
                        {
                            if (rp.InputVar.Value.Equals(repeatTestPoint))
                            {
                                if (bFirst || rp.CorrectedOutput.RawReading > maxValue)
                                {
                                    maxValue = rp.CorrectedOutput.RawReading;
                                }
                                if (bFirst || rp.CorrectedOutput.RawReading < minValue)
                                {
                                    minValue = rp.CorrectedOutput.RawReading;
                                }
                                bFirst = false;
                            }
                        }
                    }
                    return new Value(Math.Abs(maxValue - minValue) / 2, bRoundAwayFromZero);
                }
                else
                {
                    // A lone match or none at all contributes zero repeatability rather than NaN.
                    return new Value(0, bRoundAwayFromZero);
                }
            }
            catch
            {
                return new Value(0, bRoundAwayFromZero);
            }
        }

        /// <summary>
        /// No-load resolution term. With one division and a defined required resolution d, the
        /// result is d/(2√3) or d/(4√3) depending on the formula setting; d = 0.1 gives about
        /// 0.0289 or 0.0144. A load that does not qualify, or an unknown formula, gives NaN.
        /// </summary>
        public Value ScaleNoLoadResolutionUncertainty(CalnProcedureScale calProcedure, ResultPointScale curPoint, bool bRoundAwayFromZero)
        {
            if (curPoint.InputVar.ReadingStatus != ReadingStatuses.NoError) return new Value(double.NaN, Value.UseAwayFromZeroRounding);

            if (((double)curPoint.InputVar.Value) != 0 ||
                ((double)curPoint.InputVar.Value) == 0 &&
                (calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.AsOthers
                || calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.NoLoadResolution)
                )
            {
                // Both the division count and the required resolution are taken from the
                // procedure's instrument function, not from this object's instruFunc.
                if (calProcedure.InstruFunction.ScaleInstrument.ScaleDivisions == 1 && calProcedure.InstruFunction.Output.RequiredResolutionDefined)
                {
                    if (calProcedure.NoLoadUncertaintyFormula == NoLoadUncertaintyFormulas.DividedBy2)
                        return new Value(calProcedure.InstruFunction.Output.RequiredResolution / (2 * Math.Sqrt(3)), bRoundAwayFromZero);
                    else if (calProcedure.NoLoadUncertaintyFormula == NoLoadUncertaintyFormulas.DividedBy4)
                        return new Value(calProcedure.InstruFunction.Output.RequiredResolution / (4 * Math.Sqrt(3)), bRoundAwayFromZero);
                    else return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
                else
                {
                    // Otherwise the step is 10 to the minus scaleIntervalForIndication at zero. If
                    // that call returned 2, the step would be 0.01 and DividedBy2 would yield
                    // about 0.00289.
                    if (calProcedure.NoLoadUncertaintyFormula == NoLoadUncertaintyFormulas.DividedBy2)
                        return new Value(Math.Pow(10, -calProcedure.InstruFunction.ScaleInstrument.scaleIntervalForIndication(new Value(0, bRoundAwayFromZero)))
                            / (2 * Math.Sqrt(3)), bRoundAwayFromZero);
                    else if (calProcedure.NoLoadUncertaintyFormula == NoLoadUncertaintyFormulas.DividedBy4)
                        return new Value(Math.Pow(10, -calProcedure.InstruFunction.ScaleInstrument.scaleIntervalForIndication(new Value(0, bRoundAwayFromZero)))
                            / (4 * Math.Sqrt(3)), bRoundAwayFromZero);
                    else return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
            }
            return new Value(double.NaN, Value.UseAwayFromZeroRounding);
        }

        /// <summary>
        /// Load resolution term, r/(2√3). With one division and a defined required resolution, r is
        /// that resolution. Otherwise r is 10 to the minus the output reading's Resolution; a
        /// Resolution of 2 gives 0.01/3.464 ≈ 0.00289. A zero load outside AsOthers mode, or a
        /// non-NoError status, gives NaN.
        /// </summary>
        public Value ScaleLoadResolutionUncertainty(CalnProcedureScale calProcedure, ResultPointScale curPoint, bool bRoundAwayFromZero)
        {
            if (curPoint.InputVar.ReadingStatus != ReadingStatuses.NoError) return new Value(double.NaN, Value.UseAwayFromZeroRounding);

            if (((double)curPoint.InputVar.Value) != 0 ||
                ((double)curPoint.InputVar.Value) == 0 &&
                 calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.AsOthers
                )
                if (calProcedure.InstruFunction.ScaleInstrument.ScaleDivisions == 1 && calProcedure.InstruFunction.Output.RequiredResolutionDefined)
                {
                    return new Value(calProcedure.InstruFunction.Output.RequiredResolution / (2 * Math.Sqrt(3)), bRoundAwayFromZero);
                }
                else
                {
                    // This branch uses the resolution of the current point's output reading, so
                    // two points with different display resolutions get different terms.
                    return new Value(Math.Pow(10, -curPoint.OutputVar.Value.Resolution) / (2 * Math.Sqrt(3)), bRoundAwayFromZero);
                }
            return new Value(double.NaN, Value.UseAwayFromZeroRounding);
        }

        /// <summary>
        /// Eccentricity term: factor · output · |largest deviation from the mid-range| / (√3 ·
        /// first load). Example: outputs 100.0, 100.2, 99.9 and 100.1 at a first load of 100 have
        /// centre 100.05 and deviation 0.15. A current output of 200 with the half factor gives
        /// 0.5·200·0.15/173.2 ≈ 0.0866.
        /// </summary>
        public Value ScaleEccentricityUncertainty(CalnProcedureScale calProcedure, ResultPointScale curPoint,
            CalnRepeatResult eccentricityRepeat, bool bRoundAwayFromZero)
        {
            if (curPoint.InputVar.ReadingStatus != ReadingStatuses.NoError) return new Value(double.NaN, Value.UseAwayFromZeroRounding);

            Value retVal;
            double eccentricityFactor, firstLoad;

            if (((double)curPoint.InputVar.Value) != 0 ||
                ((double)curPoint.InputVar.Value) == 0 &&
                 calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.AsOthers
                )
            {
                firstLoad = 0;
                eccentricityFactor = 0;
                // The mode only sets the factor. NotIncluded and unknown modes return NaN before
                // the eccentricity points are read.
                switch (calProcedure.EccentricityUncertainty)
                {
                    case EccentricityUncertaintyModes.HalfValue:
                        eccentricityFactor = 0.5;
                        break;

                    case EccentricityUncertaintyModes.FullValue:
                        eccentricityFactor = 1;
                        break;

                    case EccentricityUncertaintyModes.NotIncluded:
                        eccentricityFactor = 0;
                        return new Value(double.NaN, Value.UseAwayFromZeroRounding);

                    default:
                        eccentricityFactor = 0;
                        return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
                try
                {
                    double centre = 0, minOutput = 0, maxOutput = 0;
                    int pointCount = 0;
                    // The first valid point seeds the minimum, the maximum and the reference load.
                    // Later valid points only widen the minimum and maximum.
                    foreach (ResultPointScale resultPointScale in eccentricityRepeat.ResultPoints)
                    {
                        if (resultPointScale.IsValid)
                        {
                            if (pointCount == 0)
                            {
                                minOutput = resultPointScale.CorrectedOutput.RawReading;
                                maxOutput = resultPointScale.CorrectedOutput.RawReading;
                                firstLoad = (Double)resultPointScale.InputVar.Value;
                            }
                            else
                            {
                                if (minOutput > resultPointScale.CorrectedOutput.RawReading) minOutput = resultPointScale.CorrectedOutput.RawReading;
                                if (maxOutput < resultPointScale.CorrectedOutput.RawReading) maxOutput = resultPointScale.CorrectedOutput.RawReading;
                            }
                            pointCount++;
                        }
                    }
                    // The centre is the midpoint of the extremes, not the mean of the outputs.
                    centre = (minOutput + maxOutput) / 2;

                    double maxDeviation = 0;
                    foreach (ResultPointScale resultPointScale in eccentricityRepeat.ResultPoints)
                    {
                        if (resultPointScale.IsValid)
                        {
                            if (Math.Abs(resultPointScale.CorrectedOutput.RawReading - centre) > Math.Abs(maxDeviation))
                                maxDeviation = resultPointScale.CorrectedOutput.RawReading - centre;
                        }
                    }

                    // The deviation keeps its sign but is used through Math.Abs. The result scales
                    // linearly with the current point's corrected output, so heavier loads get
                    // proportionally larger terms.
                    retVal = new Value(eccentricityFactor * (curPoint.CorrectedOutput.RawReading * Math.Abs(maxDeviation) / (Math.Sqrt(3) * firstLoad)), bRoundAwayFromZero);
                }
                catch
                {
                    retVal = new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
            }
            else
            {
                return new Value(double.NaN, Value.UseAwayFromZeroRounding);
            }
            return retVal;
        }

        /// <summary>
        /// Hysteresis term: the largest gap between corrected outputs of valid points sharing one
        /// input value, divided by 2√3. Example: 100.0 and 100.3 at the same load give 0.3/3.464 ≈
        /// 0.0866. The term is NaN unless UseHystInUncertCalc is set, the repeat is a Linearity
        /// repeat and a nonzero gap exists.
        /// </summary>
        public Value ScaleHysteresisUncertainty(CalnProcedureScale calProcedure, ResultPointScale curPoint,
            CalnRepeatResult hysteresisRepeat, bool bRoundAwayFromZero)
        {
            if (curPoint.InputVar.ReadingStatus != ReadingStatuses.NoError) return new Value(double.NaN, Value.UseAwayFromZeroRounding);

            if (calProcedure.UseHystInUncertCalc)
            {
                if (((double)curPoint.InputVar.Value) != 0 ||
                    ((double)curPoint.InputVar.Value) == 0 &&
                     calProcedure.UncertaintyAtNoLoadPoint == UncertaintyAtNoLoadPointModes.AsOthers
                    )
                {
                    double recVal = 0;
                    // Only Linearity repeats are scanned, so other repeat types go straight to
                    // NaN.
                    if (hysteresisRepeat.RepeatType == RepeatTypes.Linearity)
                    {
                        foreach (ResultPointScale rp1 in hysteresisRepeat.ResultPoints)
                        {
                            if (rp1.IsValid)
                            {
                                foreach (ResultPointScale rp2 in hysteresisRepeat.ResultPoints)
                                {
                                    if (rp2.IsValid)
                                    {
                                        // Every pair is compared in both orders, including a point
                                        // with itself (a gap of 0). Pairing depends on the ==
                                        // comparison between the two input Values.
                                        if (rp2.InputVar.Value == rp1.InputVar.Value)
                                        {
                                            if (Math.Abs(rp1.CorrectedOutput.RawReading - rp2.CorrectedOutput.RawReading) > Math.Abs(recVal))
                                                recVal = rp1.CorrectedOutput.RawReading - rp2.CorrectedOutput.RawReading;
                                        }
                                    }
                                }
                            }
                        }
                        // A zero largest gap is reported as NaN, not as a zero uncertainty.
                        if (Math.Abs(recVal) != 0)
                            return new Value(Math.Abs(recVal) / (2 * Math.Sqrt(3)), bRoundAwayFromZero);
                    }
                }
            }
            return new Value(double.NaN, Value.UseAwayFromZeroRounding);
        }

        /// <summary>
        /// Joins the two stored variable uncertainties in quadrature and doubles the result: 0.03
        /// and 0.04 give 2·0.05 = 0.1. Unlike most methods here, an illegal or zero pair yields 0
        /// instead of NaN.
        /// </summary>
        public Value ScaleExpandedUncertainty(ScaleVariable InputVar, ScaleVariable OutputVar)
        {
            if (InputVar.ReadingStatus != ReadingStatuses.NoError
                || OutputVar.ReadingStatus != ReadingStatuses.NoError) return new Value(double.NaN, Value.UseAwayFromZeroRounding);

            Value inputUncert = InputVar.Uncertainty;
            Value outputUncert = OutputVar.Uncertainty;

            double inputUncertValue = 0;
            double outputUncertValue = 0;

            if (!inputUncert.IsIllegalValue) inputUncertValue = inputUncert.RawReading;
            if (!outputUncert.IsIllegalValue) outputUncertValue = outputUncert.RawReading;

            return new Value(2 * Math.Sqrt(Math.Pow(inputUncertValue, 2) + Math.Pow(outputUncertValue, 2)), InputVar.RoundAwayFromZero && OutputVar.RoundAwayFromZero);
        }
        #endregion
        #region error limit / error limit coordinates
        /// <summary>
        /// Turns the error-limit bands into plot segments [x0, y0, x1, y1]. After a first flat
        /// segment, each band edge adds a vertical step at the current x and then a flat run to the
        /// next edge. Limits come from ScaleAccuracyClassLimit on the event's own ErrCalculation,
        /// so that object's reference side applies. Fewer than two bounds in the first list give an
        /// empty list.
        /// </summary>
        public ArrayList ScaleErrorLimitCoordinates(EventResult eventData)
        {
            // Start values of up to four divisions. Index 1 onward marks where divisions 2 to 4
            // begin.
            double[] dScaleDivisions = {
				eventData.InstruFunction.ScaleInstrument.ScaleDivision1Range0,
				eventData.InstruFunction.ScaleInstrument.ScaleDivision2Range0,
				eventData.InstruFunction.ScaleInstrument.ScaleDivision3Range0,
				eventData.InstruFunction.ScaleInstrument.ScaleDivision4Range0
			};

            ArrayList rangeLists = eventData.InstruFunction.ErrCalculation.MPERangeList(eventData);

            // When ServiceErrors is set, every y value is multiplied by 2.
            int iSpaceForPassFailLimits = 1;
            if (((CalnProcedureScale)eventData.CalnProcedure).ServiceErrors)
            {
                iSpaceForPassFailLimits = 2;
            }

            ArrayList coordinates = new ArrayList();

            // Each entry of rangeLists is one division's band bounds from MPERangeList. The first
            // bound is 0 for every listed class because class range 1 is 0.
            ArrayList ranges = (ArrayList)rangeLists[0];
            if (ranges.Count > 1)
            {
                double x0 = 0;
                double y0 = 0;

                double x1 = 0;
                double y1 = 0;

                x0 = (double)eventData.InstruFunction.Input.Range.Low;

                // The first flat segment ends at whichever comes first, the start of the second
                // division or the second band bound.
                x1 = Math.Min(dScaleDivisions[1], (double)ranges[1]);

                // The limit is evaluated with an output reading of 0, so on the OUTPUT reference
                // side ToAbsolute receives 0 in the procedure-limit path.
                y0 = y1 = (double)eventData.InstruFunction.ErrCalculation.ScaleAccuracyClassLimit(
                    new Value(x1, eventData.RoundAwayFromZero)
														    , new Value(0, eventData.RoundAwayFromZero)
														    , eventData
														    , false);
                double[] coordinate = new double[4] {
						x0, y0*iSpaceForPassFailLimits,
						x1, y1*iSpaceForPassFailLimits
					};
                coordinates.Add(coordinate);

                // Trace for one division over 0..100 with bounds [0,5,20,40], if the second
                // division start is at least 5: the first flat run goes 0→5. Steps then follow at
                // 5, 20 and 40, with runs 5→20, 20→40 and 40→100. The walk stops when x1 reaches
                // the division limit of 100.
                int divisionIndex = 1;
                do
                {
                    int rangeIndex = 1;
                    // The band index restarts at 1 on every pass. If the next division starts
                    // exactly at the second band bound, that division is skipped over.
                    if (divisionIndex < dScaleDivisions.Length && dScaleDivisions[divisionIndex] == (double)ranges[rangeIndex]) ++divisionIndex;
                    double divisionLimit = 0.0;
                    // The last division is limited by the input range's high end. Earlier ones are
                    // limited by the next division's start.
                    if (divisionIndex + 1 > eventData.InstruFunction.ScaleInstrument.ScaleDivisions)
                        divisionLimit = (double)eventData.InstruFunction.Input.Range.High;
                    else divisionLimit = dScaleDivisions[divisionIndex];

                    while (x1 <= divisionLimit)
                    {
                        x0 = x1;
                        y0 = y1;
                        // Bounds past the division limit, or NaN bounds, are clipped to the limit
                        // so no segment crosses into the next division.
                        double nextX = (double)ranges[rangeIndex];
                        if (nextX > divisionLimit || double.IsNaN(nextX)) nextX = divisionLimit;

                        // Bounds not beyond the current x are skipped. When the list runs out, the
                        // next x becomes the range end for the last division or the division start
                        // otherwise. The search stops only once the index passes the list length.
                        while (nextX <= x1)
                        {
                            ++rangeIndex;
                            if (rangeIndex >= ranges.Count)
                            {
                                if (divisionIndex + 1 > eventData.InstruFunction.ScaleInstrument.ScaleDivisions)
                                    nextX = (double)eventData.InstruFunction.Input.Range.High;
                                else if (rangeIndex > ranges.Count) break;
                                else nextX = dScaleDivisions[divisionIndex];
                            }
                            else
                            {
                                nextX = (double)ranges[rangeIndex];
                                if (nextX > divisionLimit || double.IsNaN(nextX)) nextX = divisionLimit;
                            }
                        }

                        // y1 is the limit just past the current x, taken at the next edge. It
                        // defines the height of the vertical step.
                        y1 = (double)eventData.InstruFunction.ErrCalculation.ScaleAccuracyClassLimit(
                            new Value(nextX, eventData.RoundAwayFromZero)
															, new Value(0, eventData.RoundAwayFromZero)
															, eventData
															, false);
                        // This segment has x0 equal to x1, so it draws the vertical step from the
                        // old limit to the new one.
                        double[] nextCoordinate = new double[4] {
							x0, y0*iSpaceForPassFailLimits,
							x1, y1*iSpaceForPassFailLimits
						};
                        coordinates.Add(nextCoordinate);
                        x0 = x1;
                        y0 = y1;
                        x1 = nextX;
                        if (x1 > (double)eventData.InstruFunction.Input.Range.High || double.IsNaN(x1))
                            x1 = (double)eventData.InstruFunction.Input.Range.High;
                        // This segment has y0 equal to y1, so it draws the flat run. x1 is clipped
                        // to the input range's high end first.
                        nextCoordinate = new double[4] {
							x0, y0*iSpaceForPassFailLimits,
							x1, y1*iSpaceForPassFailLimits
						};
                        coordinates.Add(nextCoordinate);
                        // Reaching the division limit exactly ends this division. The outer loop
                        // then moves to the next range list.
                        if (x1 == divisionLimit) break;
                    }
                    // The loop ends when no range list is left, even if x1 is still below the
                    // range's high end.
                    if (divisionIndex >= rangeLists.Count) break;
                    ranges = (ArrayList)rangeLists[divisionIndex];
                    ++divisionIndex;
                }
                while (x1 < (double)eventData.InstruFunction.Input.Range.High);
            }

            return coordinates;
        }
        #endregion

        #region error limit list
        /// <summary>
        /// For each division, multiplies the class range table (indices 1 to 5) by the division
        /// size. An entry is kept only if it exceeds the previous index's product, and index 1 is
        /// always kept. Example: HB44 class III with a division of 0.01 gives [0, 5, 20, 40],
        /// because index 5 returns 0 and is dropped. A NaN division yields only a NaN first entry.
        /// </summary>
        public ArrayList MPERangeList(EventResult eventResult)
        {
            ArrayList rangeLists = new ArrayList();
            for (int division = 1; division <= eventResult.InstruFunction.ScaleInstrument.ScaleDivisions; division++)
            {
                ArrayList ranges = new ArrayList();
                double scaleDivision = this.GetScaleDivisionByIndex(eventResult, division);
                for (int classIndex = 1; classIndex <= 5; classIndex++)
                {
                    // The table stops rising once it returns its default 0, so the comparison cuts
                    // the list at the class's real number of bands.
                    if (classIndex > 1 && scaleDivision * this.GetAccuracyClassRange(classIndex, eventResult) > scaleDivision * this.GetAccuracyClassRange(classIndex - 1, eventResult))
                    {
                        ranges.Add(scaleDivision * this.GetAccuracyClassRange(classIndex, eventResult));
                    }
                    else if (classIndex == 1)
                    {
                        ranges.Add(scaleDivision * this.GetAccuracyClassRange(classIndex, eventResult));
                    }
                }
                rangeLists.Add(ranges);
            }
            return rangeLists;
        }

        /// <summary>
        /// Built the same way as MPERangeList but from the error-limit table, so both lists have
        /// matching indices for each division. HB44 class III with a division of 0.01 gives [0.01,
        /// 0.02, 0.03, 0.05].
        /// </summary>
        public ArrayList MPEErrorList(EventResult eventResult)
        {
            ArrayList errorLists = new ArrayList();
            for (int division = 1; division <= eventResult.InstruFunction.ScaleInstrument.ScaleDivisions; division++)
            {
                ArrayList errors = new ArrayList();
                double scaleDivision = this.GetScaleDivisionByIndex(eventResult, division);
                for (int classIndex = 1; classIndex <= 5; classIndex++)
                {
                    if (classIndex > 1 && scaleDivision * this.GetAccuracyClassErrorLimit(classIndex, eventResult) > scaleDivision * this.GetAccuracyClassErrorLimit(classIndex - 1, eventResult))
                    {
                        errors.Add(scaleDivision * this.GetAccuracyClassErrorLimit(classIndex, eventResult));
                    }
                    else if (classIndex == 1)
                    {
                        errors.Add(scaleDivision * this.GetAccuracyClassErrorLimit(classIndex, eventResult));
                    }
                }
                errorLists.Add(errors);
            }
            return errorLists;
        }
        #endregion

        #region determine the accuracy class limit for a specific value
        /// <summary>
        /// Returns the allowed error for a load as a Value. One path uses the procedure's ten
        /// configured bands. The other takes the class-table lists of the division containing the
        /// load, and an unmatched load yields NaN.
        /// </summary>
        public Value ScaleAccuracyClassLimit(
            Value InputReading, Value OutputReading, EventResult eventResult, bool bCheckAlwaysFromErrorRanges)
        {
            // The configured bands are used when the caller forces them, when there is one
            // division, or when the class is CUSTOM. Every other case uses the class tables.
            if (bCheckAlwaysFromErrorRanges || eventResult.InstruFunction.ScaleInstrument.ScaleDivisions == 1
                || ((CalnProcedureScale)eventResult.CalnProcedure).AccuracyClass == AccuracyClasses.CUSTOM)
            {
                #region not using ranges -> in input -> convert error from chosen reference side into input error
                // The first band runs up to ScaleErrorRange2. A NaN RejectIfScaleError2 means only
                // one band exists and limit 1 applies at every load.
                if ((double)InputReading <= ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange2
                    || double.IsNaN((double)((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfScaleError2))
                {
                    // The limit is made absolute against the reading on the reference side: the
                    // output for OUTPUT, the input for both input sides. The input reading alone
                    // chooses the band.
                    return (((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.ToAbsolute(
                        (double)(ReferenceSide == ReferenceSides.OUTPUT ? OutputReading : InputReading))
                        ).RejectIfScaleError1;
                }
                // Example with ScaleErrorRange2=100 and ScaleErrorRange3=500: a load of 300 passes
                // the first test here and the next one, so RejectIfScaleError2 is returned. A load
                // of 50 was already answered with limit 1.
                if ((double)InputReading > ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange2)
                {
                    if (InputReading.Reading <= ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange3
                        || double.IsNaN((double)((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfScaleError3))
                    {
                        return (((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.ToAbsolute(
                            (double)(ReferenceSide == ReferenceSides.OUTPUT ? OutputReading : InputReading))
                            ).RejectIfScaleError2;
                    }
                }
                if ((double)InputReading > ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange3)
                {
                    if (InputReading.Reading <= ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange4
                        || double.IsNaN((double)((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfScaleError4))
                    {
                        return (((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.ToAbsolute(
                            (double)(ReferenceSide == ReferenceSides.OUTPUT ? OutputReading : InputReading))
                            ).RejectIfScaleError3;
                    }
                }
                if ((double)InputReading > ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange4)
                {
                    if (InputReading.Reading <= ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange5
                        || double.IsNaN((double)((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfScaleError5))
                    {
                        return (((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.ToAbsolute(
                            (double)(ReferenceSide == ReferenceSides.OUTPUT ? OutputReading : InputReading))
                            ).RejectIfScaleError4;
                    }
                }
                if ((double)InputReading > ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange5)
                {
                    if (InputReading.Reading <= ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange6
                        || double.IsNaN((double)((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfScaleError6))
                    {
                        return (((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.ToAbsolute(
                            (double)(ReferenceSide == ReferenceSides.OUTPUT ? OutputReading : InputReading))
                            ).RejectIfScaleError5;
                    }
                }
                if ((double)InputReading > ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange6)
                {
                    if (InputReading.Reading <= ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange7
                        || double.IsNaN((double)((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfScaleError7))
                    {
                        return (((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.ToAbsolute(
                            (double)(ReferenceSide == ReferenceSides.OUTPUT ? OutputReading : InputReading))
                            ).RejectIfScaleError6;
                    }
                }
                if ((double)InputReading > ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange7)
                {
                    if (InputReading.Reading <= ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange8
                        || double.IsNaN((double)((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfScaleError8))
                    {
                        return (((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.ToAbsolute(
                            (double)(ReferenceSide == ReferenceSides.OUTPUT ? OutputReading : InputReading))
                            ).RejectIfScaleError7;
                    }
                }
                if ((double)InputReading > ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange8)
                {
                    if (InputReading.Reading <= ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange9
                        || double.IsNaN((double)((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfScaleError9))
                    {
                        return (((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.ToAbsolute(
                            (double)(ReferenceSide == ReferenceSides.OUTPUT ? OutputReading : InputReading))
                            ).RejectIfScaleError8;
                    }
                }
                if ((double)InputReading > ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange9)
                {
                    if (InputReading.Reading <= ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange10
                        || double.IsNaN((double)((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.RejectIfScaleError10))
                    {
                        return (((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.ToAbsolute(
                            (double)(ReferenceSide == ReferenceSides.OUTPUT ? OutputReading : InputReading))
                            ).RejectIfScaleError9;
                    }

                }
                // Loads past ScaleErrorRange10 take the tenth limit. Only a NaN input, which fails
                // every comparison, reaches the final NaN.
                if ((double)InputReading > ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorRange10)
                {
                    return (((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.ToAbsolute(
                        (double)(ReferenceSide == ReferenceSides.OUTPUT ? OutputReading : InputReading))
                        ).RejectIfScaleError10;
                }
                return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                #endregion
            }
            else
            {
                // Both lists are rebuilt on each call from the current class and divisions.
                ArrayList errorList = this.MPEErrorList(eventResult);
                ArrayList rangeList = this.MPERangeList(eventResult);

                double[] dScaleDivisions = {
				eventResult.InstruFunction.ScaleInstrument.ScaleDivision1Range0,
				eventResult.InstruFunction.ScaleInstrument.ScaleDivision2Range0,
				eventResult.InstruFunction.ScaleInstrument.ScaleDivision3Range0,
				eventResult.InstruFunction.ScaleInstrument.ScaleDivision4Range0
			};

                for (int i = 0; i < eventResult.InstruFunction.ScaleInstrument.ScaleDivisions; i++)
                {
                    double upperSideOfntervalMin = 0d;
                    // A division's upper bound is the next division's start. The last division is
                    // open-ended through double.MaxValue.
                    if (i + 1 >= eventResult.InstruFunction.ScaleInstrument.ScaleDivisions)
                    {
                        upperSideOfntervalMin = double.MaxValue;
                    }
                    else
                    {
                        upperSideOfntervalMin = dScaleDivisions[i + 1];
                    }

                    if ((double)InputReading <= upperSideOfntervalMin)
                    {
                        int index = 0;
                        ArrayList ranges = (ArrayList)rangeList[i];
                        ArrayList errors = (ArrayList)errorList[i];
                        // Within a division the first band is closed at both ends and later bands
                        // are open below. Example with bounds [0,5,20,40] and limits
                        // [0.01,0.02,0.03,0.05]: 5 gives 0.01, 12 gives 0.02 and 50 gives 0.05. A
                        // load with no match here falls through to later divisions.
                        for (; index < ranges.Count; index++)
                        {
                            // The last bound has no upper end, so any load at or above it takes
                            // the last limit.
                            if (index + 1 >= ranges.Count && (double)InputReading >= (Double)ranges[index])
                            {
                                return new Value((Double)errors[index], eventResult.RoundAwayFromZero);
                            }
                            if (index == 0)
                            {
                                if ((double)InputReading >= (Double)ranges[index] && (double)InputReading <= (Double)ranges[index + 1])
                                {
                                    return new Value((Double)errors[index], eventResult.RoundAwayFromZero);
                                }
                            }
                            else if ((double)InputReading > (Double)ranges[index] && (double)InputReading <= (Double)ranges[index + 1])
                            {
                                return new Value((Double)errors[index], eventResult.RoundAwayFromZero);
                            }
                        }
                    }
                }
                return new Value(double.NaN, Value.UseAwayFromZeroRounding);
            }
        }
        #endregion

        #region scale resolution

        /// <summary>
        /// Scans all ten configured limits and keeps the largest Resolution among those with a
        /// defined resolution.
        /// </summary>
        public int GetMaxMPEResolution(EventResult eventResult)
        {
            int mpeHighestResolution = int.MinValue;

            List<Value> mpeLimitList = new List<Value>();

            ScaleErrorLimits limits = ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits;

            mpeLimitList.AddRange(new Value[]{limits.RejectIfScaleError1,limits.RejectIfScaleError2,limits.RejectIfScaleError3,limits.RejectIfScaleError4,
                    limits.RejectIfScaleError5,limits.RejectIfScaleError6,limits.RejectIfScaleError7,limits.RejectIfScaleError8,
                    limits.RejectIfScaleError9, limits.RejectIfScaleError10});

            foreach (Value limit in mpeLimitList)
            {
                if (!limit.UndefinedResolution && limit.Resolution > mpeHighestResolution)
                {
                    mpeHighestResolution = limit.Resolution;
                }
            }

            //use a resolution of 2 when no limit defines a resolution
            if (mpeHighestResolution == int.MinValue) mpeHighestResolution = 2;
            return mpeHighestResolution;
        }

        /// <summary>
        /// Returns the start of division 1 to 4. The count check reads the event's instrument
        /// function, but the value comes from this object's instruFunc. Indices the division count
        /// does not reach give NaN, and indices outside 1 to 4 give double.MaxValue.
        /// </summary>
        public double GetScaleDivisionRange(int index, EventResult eventResult)
        {
            switch (index)
            {
                case 1:
                    return instruFunc.ScaleInstrument.ScaleDivision1Range0;
                case 2:
                    if (eventResult.InstruFunction.ScaleInstrument.ScaleDivisions < 2)
                        return double.NaN;
                    return instruFunc.ScaleInstrument.ScaleDivision2Range0;
                case 3:
                    if (eventResult.InstruFunction.ScaleInstrument.ScaleDivisions < 3)
                        return double.NaN;
                    return instruFunc.ScaleInstrument.ScaleDivision3Range0;
                case 4:
                    if (eventResult.InstruFunction.ScaleInstrument.ScaleDivisions < 4)
                        return double.NaN;
                    return instruFunc.ScaleInstrument.ScaleDivision4Range0;
                default:
                    return double.MaxValue;
            }
        }

        /// <summary>
        /// The HB44 classes read the actual scale divisions. Every other class, CUSTOM included,
        /// reads the verification divisions.
        /// </summary>
        public double GetScaleDivisionByIndex(EventResult eventResult, int index)
        {
            switch (((CalnProcedureScale)eventResult.CalnProcedure).AccuracyClass)
            {
                case AccuracyClasses.HB44_CLASS_I:
                case AccuracyClasses.HB44_CLASS_II:
                case AccuracyClasses.HB44_CLASS_III:
                case AccuracyClasses.HB44_CLASS_IIIL:
                case AccuracyClasses.HB44_CLASS_IV:
                    return GetActualScaleDivision(eventResult, index);

                default:
                    return GetVerificationScaleDivision(eventResult, index);
            }
        }
        /// <summary>
        /// Index 1 is always available. Indices 2 to 4 return NaN when the instrument has fewer
        /// divisions, and any other index returns double.MaxValue.
        /// </summary>
        private double GetVerificationScaleDivision(EventResult eventData, int index)
        {
            switch (index)
            {
                case 1:
                    return eventData.InstruFunction.ScaleInstrument.VerificationScaleDivision1;
                case 2:
                    if (eventData.InstruFunction.ScaleInstrument.ScaleDivisions < 2)
                        return double.NaN;
                    return eventData.InstruFunction.ScaleInstrument.VerificationScaleDivision2;
                case 3:
                    if (eventData.InstruFunction.ScaleInstrument.ScaleDivisions < 3)
                        return double.NaN;
                    return eventData.InstruFunction.ScaleInstrument.VerificationScaleDivision3;
                case 4:
                    if (eventData.InstruFunction.ScaleInstrument.ScaleDivisions < 4)
                        return double.NaN;
                    return eventData.InstruFunction.ScaleInstrument.VerificationScaleDivision4;
                default:
                    return double.MaxValue;
            }
        }

        /// <summary>
        /// Same selection rules as the verification variant, applied to the actual scale divisions.
        /// </summary>
        private double GetActualScaleDivision(EventResult eventData, int index)
        {
            switch (index)
            {
                case 1:
                    return eventData.InstruFunction.ScaleInstrument.ActualScaleDivision1;
                case 2:
                    if (eventData.InstruFunction.ScaleInstrument.ScaleDivisions < 2)
                        return double.NaN;
                    return eventData.InstruFunction.ScaleInstrument.ActualScaleDivision2;
                case 3:
                    if (eventData.InstruFunction.ScaleInstrument.ScaleDivisions < 3)
                        return double.NaN;
                    return eventData.InstruFunction.ScaleInstrument.ActualScaleDivision3;
                case 4:
                    if (eventData.InstruFunction.ScaleInstrument.ScaleDivisions < 4)
                        return double.NaN;
                    return eventData.InstruFunction.ScaleInstrument.ActualScaleDivision4;
                default:
                    return double.MaxValue;
            }
        }

        /// <summary>
        /// Error limits per band, in units of the scale division, since MPEErrorList multiplies
        /// them by it. Unknown classes and indices past a class's last band return 0, which
        /// MPEErrorList treats as the end of the list.
        /// </summary>
        private double GetAccuracyClassErrorLimit(int index, EventResult eventResult)
        {
            switch (((CalnProcedureScale)eventResult.CalnProcedure).AccuracyClass)
            {
                case AccuracyClasses.HB44_CLASS_I:
                    switch (index)
                    {
                        case 1: return 1.0;
                        case 2: return 2.0;
                        case 3: return 3.0;
                        default: return 0;
                    }
                case AccuracyClasses.HB44_CLASS_II:
                    switch (index)
                    {
                        case 1: return 1.0;
                        case 2: return 2.0;
                        case 3: return 3.0;
                        default: return 0;
                    }
                case AccuracyClasses.HB44_CLASS_III:
                    switch (index)
                    {
                        case 1: return 1.0;
                        case 2: return 2.0;
                        case 3: return 3.0;
                        case 4: return 5.0;
                        default: return 0;
                    }
                case AccuracyClasses.HB44_CLASS_IIIL:
                    switch (index)
                    {
                        case 1: return 1.0;
                        case 2: return 2.0;
                        case 3: return 3.0;
                        case 4: return 4.0;
                        case 5: return 5.0;
                        default: return 0;
                    }
                case AccuracyClasses.HB44_CLASS_IV:
                    switch (index)
                    {
                        case 1: return 1.0;
                        case 2: return 2.0;
                        case 3: return 3.0;
                        case 4: return 5.0;
                        default: return 0;
                    }
                case AccuracyClasses.OIML_CLASS_I:
                    switch (index)
                    {
                        case 1: return 0.5;
                        case 2: return 1.0;
                        case 3: return 1.5;
                        default: return 0;
                    }
                case AccuracyClasses.OIML_CLASS_II:
                    switch (index)
                    {
                        case 1: return 0.5;
                        case 2: return 1.0;
                        case 3: return 1.5;
                        default: return 0;
                    }
                case AccuracyClasses.OIML_CLASS_III:
                    switch (index)
                    {
                        case 1: return 0.5;
                        case 2: return 1.0;
                        case 3: return 1.5;
                        default: return 0;
                    }
                case AccuracyClasses.OIML_CLASS_IV:
                    switch (index)
                    {
                        case 1: return 0.5;
                        case 2: return 1.0;
                        case 3: return 1.5;
                        default: return 0;
                    }
                default:
                    return 0;
            }
        }
        /// <summary>
        /// Band start loads, also in units of the scale division. Index 1 is 0 for every listed
        /// class, and the 0 returned past the last band stops MPERangeList.
        /// </summary>
        private double GetAccuracyClassRange(int index, EventResult eventResult)
        {
            switch (((CalnProcedureScale)eventResult.CalnProcedure).AccuracyClass)
            {
                case AccuracyClasses.HB44_CLASS_I:
                    switch (index)
                    {
                        case 1: return 0.0;
                        case 2: return 50000.0;
                        case 3: return 200000.0;
                        default: return 0;
                    }
                case AccuracyClasses.HB44_CLASS_II:
                    switch (index)
                    {
                        case 1: return 0.0;
                        case 2: return 5000.0;
                        case 3: return 20000.0;
                        default: return 0;
                    }
                case AccuracyClasses.HB44_CLASS_III:
                    switch (index)
                    {
                        case 1: return 0.0;
                        case 2: return 500.0;
                        case 3: return 2000.0;
                        case 4: return 4000.0;
                        default: return 0;
                    }
                case AccuracyClasses.HB44_CLASS_IIIL:
                    switch (index)
                    {
                        case 1: return 0.0;
                        case 2: return 500.0;
                        case 3: return 1000.0;
                        case 4: return 1500.0;
                        case 5: return 2000.0;
                        default: return 0;
                    }
                case AccuracyClasses.HB44_CLASS_IV:
                    switch (index)
                    {
                        case 1: return 0.0;
                        case 2: return 50.0;
                        case 3: return 200.0;
                        case 4: return 400.0;
                        default: return 0;
                    }
                case AccuracyClasses.OIML_CLASS_I:
                    switch (index)
                    {
                        case 1: return 0.0;
                        case 2: return 50000.0;
                        case 3: return 200000.0;
                        default: return 0;
                    }
                case AccuracyClasses.OIML_CLASS_II:
                    switch (index)
                    {
                        case 1: return 0.0;
                        case 2: return 5000.0;
                        case 3: return 20000.0;
                        default: return 0;
                    }
                case AccuracyClasses.OIML_CLASS_III:
                    switch (index)
                    {
                        case 1: return 0.0;
                        case 2: return 500.0;
                        case 3: return 2000.0;
                        default: return 0;
                    }
                case AccuracyClasses.OIML_CLASS_IV:
                    switch (index)
                    {
                        case 1: return 0.0;
                        case 2: return 50.0;
                        case 3: return 200.0;
                        default: return 0;
                    }
                default:
                    return 0;
            }
        }

        /// <summary>
        /// Picks the division whose start the load strictly exceeds, using actual divisions for
        /// HB44 classes and verification divisions otherwise. With three divisions starting at 10
        /// and 50, a load of 10 uses division 1, 10.001 uses division 2 and 60 uses division 3. A
        /// division count outside 1 to 4 falls back to division 1.
        /// </summary>
        public double GetScaleDivisionForInputValue(EventResult eventResult, Value inputValue)
        {
            switch (((CalnProcedureScale)eventResult.CalnProcedure).AccuracyClass)
            {
                case AccuracyClasses.HB44_CLASS_I:
                case AccuracyClasses.HB44_CLASS_II:
                case AccuracyClasses.HB44_CLASS_III:
                case AccuracyClasses.HB44_CLASS_IIIL:
                case AccuracyClasses.HB44_CLASS_IV:
                    if (eventResult.InstruFunction.ScaleInstrument.ScaleDivisions == 1)
                    {
                        return instruFunc.ScaleInstrument.ActualScaleDivision1;
                    }
                    else if (eventResult.InstruFunction.ScaleInstrument.ScaleDivisions == 2)
                    {
                        // The comparison is strict, so a load equal to a division's start stays in
                        // the lower division.
                        if ((double)inputValue > eventResult.InstruFunction.ScaleInstrument.ScaleDivision2Range0)
                        {
                            return instruFunc.ScaleInstrument.ActualScaleDivision2;
                        }
                        else return instruFunc.ScaleInstrument.ActualScaleDivision1;
                    }
                    else if (eventResult.InstruFunction.ScaleInstrument.ScaleDivisions == 3)
                    {
                        if ((double)inputValue > eventResult.InstruFunction.ScaleInstrument.ScaleDivision3Range0)
                        {
                            return instruFunc.ScaleInstrument.ActualScaleDivision3;
                        }
                        else if ((double)inputValue > eventResult.InstruFunction.ScaleInstrument.ScaleDivision2Range0)
                        {
                            return instruFunc.ScaleInstrument.ActualScaleDivision2;
                        }
                        else return instruFunc.ScaleInstrument.ActualScaleDivision1;
                    }
                    else if (eventResult.InstruFunction.ScaleInstrument.ScaleDivisions == 4)
                    {
                        if ((double)inputValue > eventResult.InstruFunction.ScaleInstrument.ScaleDivision4Range0)
                        {
                            return instruFunc.ScaleInstrument.ActualScaleDivision4;
                        }
                        else if ((double)inputValue > eventResult.InstruFunction.ScaleInstrument.ScaleDivision3Range0)
                        {
                            return instruFunc.ScaleInstrument.ActualScaleDivision3;
                        }
                        else if ((double)inputValue > eventResult.InstruFunction.ScaleInstrument.ScaleDivision2Range0)
                        {
                            return instruFunc.ScaleInstrument.ActualScaleDivision2;
                        }
                        else return instruFunc.ScaleInstrument.ActualScaleDivision1;
                    }
                    else
                    {
                        return instruFunc.ScaleInstrument.ActualScaleDivision1;
                    }
                // The non-HB44 branch repeats the same thresholds but returns verification
                // divisions.
                default:
                    if (eventResult.InstruFunction.ScaleInstrument.ScaleDivisions == 1)
                    {
                        return instruFunc.ScaleInstrument.VerificationScaleDivision1;
                    }
                    else if (eventResult.InstruFunction.ScaleInstrument.ScaleDivisions == 2)
                    {
                        if ((double)inputValue > eventResult.InstruFunction.ScaleInstrument.ScaleDivision2Range0)
                        {
                            return instruFunc.ScaleInstrument.VerificationScaleDivision2;
                        }
                        else return instruFunc.ScaleInstrument.VerificationScaleDivision1;
                    }
                    else if (eventResult.InstruFunction.ScaleInstrument.ScaleDivisions == 3)
                    {
                        if ((double)inputValue > eventResult.InstruFunction.ScaleInstrument.ScaleDivision3Range0)
                        {
                            return instruFunc.ScaleInstrument.VerificationScaleDivision3;
                        }
                        else if ((double)inputValue > eventResult.InstruFunction.ScaleInstrument.ScaleDivision2Range0)
                        {
                            return instruFunc.ScaleInstrument.VerificationScaleDivision2;
                        }
                        else return instruFunc.ScaleInstrument.VerificationScaleDivision1;
                    }
                    else if (eventResult.InstruFunction.ScaleInstrument.ScaleDivisions == 4)
                    {
                        if ((double)inputValue > eventResult.InstruFunction.ScaleInstrument.ScaleDivision4Range0)
                        {
                            return instruFunc.ScaleInstrument.VerificationScaleDivision4;
                        }
                        else if ((double)inputValue > eventResult.InstruFunction.ScaleInstrument.ScaleDivision3Range0)
                        {
                            return instruFunc.ScaleInstrument.VerificationScaleDivision3;
                        }
                        else if ((double)inputValue > eventResult.InstruFunction.ScaleInstrument.ScaleDivision2Range0)
                        {
                            return instruFunc.ScaleInstrument.VerificationScaleDivision2;
                        }
                        else return instruFunc.ScaleInstrument.VerificationScaleDivision1;
                    }
                    else
                    {
                        return instruFunc.ScaleInstrument.VerificationScaleDivision1;
                    }
            }
        }

        #region rounding functions
        /// <summary>
        /// Rounds the provided value to d.
        /// </summary>
        /// <param name="eventResult">The event result.</param>
        /// <param name="inputValue">The input value.</param>
        /// <param name="valueToRound">The value to round.</param>
        /// <returns></returns>
        public double RoundToDValue(EventResult eventResult, Value inputValue, double valueToRound)
        {
            // The division for this load is passed to Value.BRound together with the event's
            // rounding mode.
            double scaleDiv = GetScaleDivisionForInputValue(eventResult, inputValue);
            return Value.BRound(valueToRound, scaleDiv, eventResult.RoundAwayFromZero);
        }

        /// <summary>
        /// Rounds to D value to string.
        /// </summary>
        /// <param name="eventResult">The event result.</param>
        /// <param name="inputValue">The input value.</param>
        /// <param name="valueToRound">The value to round.</param>
        /// <returns></returns>
        public string RoundToDValueToString(EventResult eventResult, Value inputValue, double valueToRound)
        {
            double scaleDiv = GetScaleDivisionForInputValue(eventResult, inputValue);
            // The display resolution comes from parsing the division's string form into a Value.
            // The rounded number is then formatted with that resolution, so its digits follow the
            // division for this load.
            int resolution = new Value(scaleDiv.ToString(), eventResult.RoundAwayFromZero).Resolution;

            return new Value(Value.BRound(valueToRound, scaleDiv, eventResult.RoundAwayFromZero)
                , resolution, eventResult.RoundAwayFromZero).ToString();
        }
        #endregion
        #endregion
        #region helpers for relative deviations
        /// <summary>
        /// A zero error returns 0 even when the limit is 0. Otherwise the error is divided by the
        /// signed limit, so 0.2 against 0.5 gives 0.4, and a zero limit gives NaN.
        /// </summary>
        public static double RelativeToAccuracyClassLimit(double absError, double accuracyClassLimit)
        {
            if (absError == 0)
                return absError;
            if (Math.Abs(accuracyClassLimit) > 0)
                return absError / accuracyClassLimit;
            return double.NaN;
        }
        /// <summary>
        /// This helper has no zero-error shortcut, so even a zero error against a zero span returns
        /// NaN.
        /// </summary>
        public static double RelativeToSpan(double absError, Range range)
        {
            if (Math.Abs(range.Span) > 0)
                return absError / range.Span;
            return double.NaN;
        }
        /// <summary>
        /// Divides by the absolute reading so the error keeps its own sign: -0.3 at a reading of
        /// -10 gives -0.03. A zero reading with a nonzero error gives NaN.
        /// </summary>
        public static double RelativeToReading(double absError, double reading)
        {
            if (absError == 0)
                return absError;
            if (Math.Abs(reading) > 0)
                return absError / Math.Abs(reading);
            return double.NaN;
        }
        /// <summary>
        /// The divisor is the absolute value of range.GetRate at the reading. A zero rate gives NaN
        /// unless the error itself is zero.
        /// </summary>
        public static double RelativeToRate(double absError, double reading, Range range)
        {
            if (absError == 0)
                return absError;
            double rate = range.GetRate(reading);
            if (Math.Abs(rate) > 0)
                return absError / Math.Abs(rate);
            return double.NaN;
        }
        #endregion
        #endregion

        /// <summary>
        /// Reading minus correct value on the raw readings: 20.3 against 20.0 gives 0.3. It ignores
        /// ReferenceSide, unlike AbsMeasErr.
        /// </summary>
        public Value AbsPointDeviation(Value correctvalue, Value reading, bool bRoundAwayFromZero)
        {
            return new Value(reading.RawReading - correctvalue.RawReading, bRoundAwayFromZero);
        }

        #region methods for initializing
        /// <summary>
        /// Reads both settings from attributes on the current element and attaches the given
        /// function, so the object is usable at once.
        /// </summary>
        internal ErrCalculation(System.Xml.XmlTextReader xmlRd, InstrumentFunction instruFunc)
        {
            ReferenceSide = (ReferenceSides)CFHelpers.ParseEnum(typeof(ReferenceSides),
                xmlRd.GetAttribute("ReferenceSide"));
            DisplayErrorType = (MeasErrorTypes)CFHelpers.ParseEnum(typeof(MeasErrorTypes),
                xmlRd.GetAttribute("DisplayErrorType"));

            this.instruFunc = instruFunc;
        }
        #endregion

        #region methods for initializing
        /// <summary>
        /// Leaves instruFunc null, so SetInstrumentFunction must run before anything that reads the
        /// instrument function.
        /// </summary>
        internal ErrCalculation(System.Xml.XmlTextReader xmlRd)
        {
            ReferenceSide = (ReferenceSides)CFHelpers.ParseEnum(typeof(ReferenceSides),
                xmlRd.GetAttribute("ReferenceSide"));
            DisplayErrorType = (MeasErrorTypes)CFHelpers.ParseEnum(typeof(MeasErrorTypes),
                xmlRd.GetAttribute("DisplayErrorType"));
        }
        #endregion

        #region access database
        /// <summary>
        /// Writes one empty element named after the runtime type, carrying the two attributes the
        /// XML constructors read back.
        /// </summary>
        internal void WriteValues(XmlTextWriter xmlWr)
        {
            xmlWr.WriteStartElement(GetType().Name.ToString());

            // For values that share a number with an alias, .NET does not define which name
            // Enum.ToString writes, so the stored text may be either name.
            xmlWr.WriteAttributeString("ReferenceSide", this.ReferenceSide.ToString());
            xmlWr.WriteAttributeString("DisplayErrorType", this.DisplayErrorType.ToString());

            xmlWr.WriteEndElement();
        }
        #endregion
    }
}
