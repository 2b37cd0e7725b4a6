/*
 * Turns measurement and calibration enum values into display text and converts between decimal
 * counts and resolution strings. Most labels come from LangMan.GetuniversalText with a lookup key
 * and an English fallback. The methods share no state and may be called in any order. The
 * resolution helpers form a pair: ConvertResolution builds the step text for a number of decimals,
 * and ConvertBackResolution recovers a decimal count from a numeric step.
 */
using System;
using System.Windows.Forms;
using TalbedexLang;
using ValtaRa;
using Constants = ValtaRa.Constants;

namespace SytaFen
{
    public class Helpers
    {
        public Helpers()
        {
        }

        /// <summary>
        /// Return the correct unit string for the provided Instrument Function.
        /// </summary>
        /// <param name="InstruFunc">Instrument function</param>
        /// <returns>Error Type Unit in string format</returns>
        public string GetErrTypeUnit(InstrumentFunction InstruFunc)
        {
            // Each percent-based type returns a localized label, Absolute returns a unit symbol,
            // and any other type falls through to the empty string below.
            switch (InstruFunc.ErrCalculation.DisplayErrorType)
            {
                case Constants.MeasErrorTypes.PercentOfAccuracyClassLimit:
                    return LangMan.GetuniversalText("percent_of_accuracy_class_limit", "% of accuracy class limit");
                case Constants.MeasErrorTypes.PercentOfLoad:
                    return LangMan.GetuniversalText("percent_of_load", "% of load");
                case Constants.MeasErrorTypes.PercentOfRate:
                    return LangMan.GetuniversalText("percent_of_rate", "% of rate");
                case Constants.MeasErrorTypes.PercentOfReading:
                    return LangMan.GetuniversalText("percent_of_reading", "% of reading");
                case Constants.MeasErrorTypes.PercentOfSpan:
                    return LangMan.GetuniversalText("percent_of_span", "% of span");
                case Constants.MeasErrorTypes.Absolute:
                    MeasUnit unit;
                    // A switch function always uses its input unit, whatever ReferenceSide says.
                    // Otherwise the OUTPUT reference picks the output unit and every other side
                    // picks the input unit.
                    if (InstruFunc.IsSwitch())
                        unit = InstruFunc.Input.Unit;
                    else
                        if (InstruFunc.ErrCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
                            unit = InstruFunc.Output.Unit;
                        else
                            unit = InstruFunc.Input.Unit;

                    return unit.Symbol.ToString();
            }

            // Reached only for error types with no case above.
            return "";
        }


        /// <summary>
        /// Get string representation of transfer function
        /// </summary>
        /// <param name="transFunc">Transfer function</param>
        /// <returns>Localized name of the transfer function</returns>
        public string GetTransferFunction(TrFunction transFunc)
        {
            // Each known type maps to its own key and fallback text, and any type without a case
            // gets the localized "Undefined" label instead of an exception.
            switch (transFunc.TrFunType)
            {
                case (Constants.TrFunTypes.UserDefined):
                    return LangMan.GetuniversalText("transfunc_userdefined", "User Defined Transfer Function");
                case (Constants.TrFunTypes.ArrayInterpol):
                    return LangMan.GetuniversalText("transfunc_table_with_interpolation", "Table with interpolation");
                case (Constants.TrFunTypes.Linear):
                    return LangMan.GetuniversalText("transfunc_linear", "Linear");
                case (Constants.TrFunTypes.Square):
                    return LangMan.GetuniversalText("transfunc_square", "Square");
                case (Constants.TrFunTypes.SquarRoot):
                    return LangMan.GetuniversalText("transfunc_square_root", "Square root");
                case (Constants.TrFunTypes.Switch):
                    return LangMan.GetuniversalText("transfunc_switch", "Switch");
                case (Constants.TrFunTypes.Sensor):
                    return LangMan.GetuniversalText("transfunc_sensor", "Sensor");
                case (Constants.TrFunTypes.Pow3SqRoot):
                    return LangMan.GetuniversalText("transfunc_pow15", "Power 1.5");
                case (Constants.TrFunTypes.Pow5SqRoot):
                    return LangMan.GetuniversalText("transfunc_pow25", "Power 2.5");
                    

                default:
                    return LangMan.GetuniversalText("transfunc_undefined", "Undefined");
            };
        }

        /// <summary>
        /// Get string for positive/negative output direction
        /// </summary>
        /// <param name="Direction">Direction</param>
        /// <returns>String representation</returns>
        public string ErrDirecChars(CalnProcedureSwitch.ErrorDirections Direction)
        {

            // Direction values without a case produce empty parentheses rather than an empty
            // string, so callers always get a bracketed suffix.
            switch (Direction)
            {
                case CalnProcedureSwitch.ErrorDirections.POSITIVE_AND_NEGATIVE:
                    return "(+/-)";
                case CalnProcedureSwitch.ErrorDirections.POSITIVE:
                    return "(+)";
                case CalnProcedureSwitch.ErrorDirections.NEGATIVE:
                    return "(-)";
            }

            return "()";
        }

        public string GetPressureType(Constants.PressureTypes pType) 
        {
            // Every fallback text starts with a space, so appending the result to a unit keeps the
            // two apart, and unlisted types append nothing.
            switch (pType)
            {
                case Constants.PressureTypes.ABSOLUTE:
                    return LangMan.GetuniversalText("PTypeAbbr_absolute", " (a)");
                case Constants.PressureTypes.GAUGE:
                    return LangMan.GetuniversalText("PTypeAbbr_gauge", " (g)");
                case Constants.PressureTypes.DIFFERENTIAL:
                    return LangMan.GetuniversalText("PTypeAbbr_differential", " (d)");
                default:
                    return "";
            }
        }

        /// <summary>
        /// Builds a .NET custom numeric format with one zero per decimal: 3 gives "0.000". Zero or
        /// a negative value gives "0" because the loop never runs. The method is virtual, so
        /// derived classes can replace the pattern.
        /// </summary>
        public virtual string SetFormatString(int resolution)
        {
            String format = "0";
            if (resolution > 0)
                format += ".";
            for (int i = 0; i < resolution; i++)
            {
                format += "0";
            }
            return format;
        }
        /// <summary>
        /// Convert a number of decimals to a resolution string
        /// </summary>
        /// <param name="val">Number of decimals</param>
        /// <returns>Resolution string</returns>
        public string ConvertResolution(Int32 val)
        {
            String ResValue = "";
            // A positive count yields the smallest step with that many decimals: 3 builds "0."
            // then "0", "0", "1", giving "0.001".
            if (val > 0)
            {
                ResValue = "0.";
                for (int i = 0; i < val; i++)
                {
                    if (i == (val - 1))
                    {
                        ResValue += "1";

                    }
                    else
                    {
                        ResValue += "0";
                    }
                }
            }
            else
            {
                // Zero yields "1", and a negative count appends one zero per step below zero: -2
                // runs the loop for i = 0 and -1, giving "100".
                ResValue = "1";
                for (int i = 0; i > val; i--)
                {
                    ResValue += "0";
                }
            }

            return ResValue;
        }

        /// <summary>
        /// Turns a step value back into a decimal count by negating its base-10 logarithm. For 100,
        /// Log10 is 2, so the result is -2.
        /// </summary>
        public int ConvertBackResolution(double val)
        {
            int strLen = 0;

            // Zero is skipped because Log10(0) is negative infinity, so a zero step maps to 0
            // decimals.
            if (val != 0)
                strLen = (int)Math.Log10(val);

            return strLen * -1;
        }
    }
}
