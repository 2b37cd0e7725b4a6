/*
 * Represents a single input/output reading pair of a transmitter calibration and derives its
 * errors from them. Error computes the absolute error with the instrument function's
 * ErrCalculation and can convert it to a percentage of span, reading or rate; DispError and
 * AbsDispError round it to a resolution chosen from the reference side and the error limits.
 * Passed compares the displayed error with ErrorLimitAtCalibrationPoint, and ErrorSignificance
 * gives that ratio in percent. The eventResult passed to the constructor supplies the procedure,
 * limits and rounding mode. The XML constructor reads the input Variable and then the output
 * Variable, the same order in which VirtualValueWriter writes them.
 */
using System;
using System.IO;
using System.Xml;

using ValtaRa;
using ValtaRa.Exceptions;

namespace ValtaRa
{
  [Serializable()]
  public class ResultPointXmtr : ResultPointBase
  {
    // -----------------public--------------------
    public Variable InputVar = new Variable(ValtaRa.Constants.EntityRoles.Input);
    public Variable OutputVar = new Variable(ValtaRa.Constants.EntityRoles.Output);
    /// <summary>
    /// The uncertainty and deviation values start as NaN until they are assigned.
    /// </summary>
    public Value ExpandedUncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);
    public Value AbsoluteStandardDeviation = new Value(double.NaN, Value.UseAwayFromZeroRounding);
    public Value AbsoluteStandardDeviationOfAverage = new Value(double.NaN, Value.UseAwayFromZeroRounding);
    public Value StandardDeviation = new Value(double.NaN, Value.UseAwayFromZeroRounding);

    public ResultPointXmtr()
    {
    }

    /// <summary>
    /// Applies any required resolution from the instrument function to both variables once the
    /// event result is known.
    /// </summary>
    public ResultPointXmtr(EventResult eventResult) : base(eventResult)
    {
      ReflectFixedResolutionToResultPoint();
    }

		public Value AbsError
    {
			get
			{
				if (IsValid == false)
					return new Value(Double.NaN, Value.UseAwayFromZeroRounding);
				return new Value(Error(ValtaRa.Constants.MeasErrorTypes.Absolute), eventResult.RoundAwayFromZero);
			}
		}

    public Value AbsDispError
    {
      get 
      {
        // Without error limits the error is rounded to this default resolution of 2.
        int dispErrResolution = 2;

        if (IsValid == false)
          return new Value(Double.NaN, Value.UseAwayFromZeroRounding);

        if (eventResult.CalnProcedure.ErrLimits == null)
          return Value.ValueWithPreRounding(Error(ValtaRa.Constants.MeasErrorTypes.Absolute), dispErrResolution, eventResult.RoundAwayFromZero);

        // The resolution is taken from the variable on the reference side and then capped by the
        // limits' resolution. Example: output resolution 3 and limit resolution 2 give 2.
        if (eventResult.CalnProcedure.ErrLimits.ErrorCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
          dispErrResolution = OutputVar.Value.Resolution;
        else if (eventResult.CalnProcedure.ErrLimits.ErrorCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT  ||
                 eventResult.CalnProcedure.ErrLimits.ErrorCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
          dispErrResolution = InputVar.Value.Resolution;

        dispErrResolution = Math.Min(dispErrResolution, eventResult.CalnProcedure.ErrLimits.Resolution);
        return Value.ValueWithPreRounding(Error(ValtaRa.Constants.MeasErrorTypes.Absolute), dispErrResolution, eventResult.RoundAwayFromZero);
      }
    }


    public Value AbsErrorConvertedToInput
    {
      get
      {
        if (IsValid == false)
          return new Value(Double.NaN, Value.UseAwayFromZeroRounding);

        // errCalculation belongs to the shared instrument function, so its reference side is
        // switched to INPUT only for this calculation and restored afterwards.
        ErrCalculation.ReferenceSides rs = errCalculation.ReferenceSide;
        errCalculation.ReferenceSide = ErrCalculation.ReferenceSides.INPUT;
        Value retVal = new Value(errCalculation.AbsMeasErr((double)OutputVar.Value, (double)InputVar.Value), eventResult.RoundAwayFromZero);
        errCalculation.ReferenceSide = rs;
        return retVal;
      }
    }


    /// <summary>
    /// Rounds the error in the calculation's display type. An absolute display uses the
    /// reference-side resolution capped by the limits; a relative display uses the limits'
    /// resolution; with no limits the default is 2.
    /// </summary>
    public virtual Value DispError
    {
      get
      {
        if (IsValid == false)
          return new Value(Double.NaN, Value.UseAwayFromZeroRounding);

        int dispErrResolution = 2;
        if (eventResult.CalnProcedure.ErrLimits != null)
        {
          if (eventResult.CalnProcedure.ErrLimits.ErrorCalculation.DisplayErrorType == ValtaRa.Constants.MeasErrorTypes.Absolute)
          {
            if (eventResult.CalnProcedure.ErrLimits.ErrorCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT)
              dispErrResolution = OutputVar.Value.Resolution;
            else if (eventResult.CalnProcedure.ErrLimits.ErrorCalculation.ReferenceSide == ErrCalculation.ReferenceSides.INPUT ||
                     eventResult.CalnProcedure.ErrLimits.ErrorCalculation.ReferenceSide == ErrCalculation.ReferenceSides.PROJECTEDINPUT)
              dispErrResolution = InputVar.Value.Resolution;

            dispErrResolution = Math.Min(dispErrResolution, eventResult.CalnProcedure.ErrLimits.Resolution);
          }
          else
            dispErrResolution = eventResult.CalnProcedure.ErrLimits.Resolution;
        }
        // With no ErrCalculation the result is NaN rather than an exception.
        if (errCalculation != null)
          return Value.ValueWithPreRounding(Error(errCalculation.DisplayErrorType), 
                                            dispErrResolution, eventResult.RoundAwayFromZero);

        return new Value(Double.NaN, Value.UseAwayFromZeroRounding);
      }
    }

    public override bool IsValid
		{
			get
			{
				//This method assumes that the values are not skipped
				return (InputVar.ReadingStatus == Constants.ReadingStatuses.NoError &&
						 OutputVar.ReadingStatus == Constants.ReadingStatuses.NoError);
			}
		}

    /// <summary>
    /// Empty needs both readings skipped and no remark; IsSkipped below needs only one skipped
    /// reading.
    /// </summary>
    public override bool IsEmpty
		{
			get
			{
				return ((InputVar.ReadingStatus == Constants.ReadingStatuses.SkippedValue) &&
						  (OutputVar.ReadingStatus == Constants.ReadingStatuses.SkippedValue) &&
						  (string.IsNullOrEmpty(Remark)));
			}
		}

    public override bool IsSkipped
		{
			get
			{
				return ((InputVar.ReadingStatus == Constants.ReadingStatuses.SkippedValue) || (OutputVar.ReadingStatus == Constants.ReadingStatuses.SkippedValue));
			}
		}

    public virtual bool Passed
    {
      get 
      {
        // An abnormal reading fails the point before the skip and limit checks are made.
        if (this.InputVar.AbnormalStatus || OutputVar.AbnormalStatus)
          return false;
        
        // A NaN limit from RejectIfCombined at the reference-side reading, or a skipped point,
        // counts as passed without any comparison.
        if (double.IsNaN(
              eventResult.CalnProcedure.ErrLimits.RejectIfCombined((errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT) ?
                                                                     OutputVar.Value : InputVar.Value).Reading) || IsSkipped == true)
          return true;

        // Inclusive comparison: a displayed error of magnitude 0.2 against a limit of 0.2 passes.
        return (Math.Abs((double)DispError) <= (double)ErrorLimitAtCalibrationPoint);
      }
    }

    /// <summary>
    /// Turns the limits into an absolute value at the reference-side reading, then applies
    /// RejectIfCombined to the corrected value on the output side or to the input value otherwise.
    /// </summary>
    public virtual Value ErrorLimitAtCalibrationPoint
    {
      get
      {
        return eventResult.CalnProcedure.ErrLimits.ToAbsolute((double)((errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT) ? 
                                                                        OutputVar.Value : InputVar.Value)).
                RejectIfCombined((errCalculation.ReferenceSide == ErrCalculation.ReferenceSides.OUTPUT) ?
                                  new Value(errCalculation.CorrValue.ToString(), eventResult.RoundAwayFromZero) : InputVar.Value);
      }
    }

    public virtual Value ErrorSignificance
    {
      get 
      {
        // Example: displayed error 0.05 against limit 0.2 gives 25.0 percent, with resolution 1.
        return new Value(Math.Abs(DispError.Reading / ErrorLimitAtCalibrationPoint.Reading * 100.0), 1, eventResult.RoundAwayFromZero);
      }
    }

    /// <summary>
    /// The allowed window is MaxDeviation percent of the span of the side named by CalnPointsRef.
    /// Example: span 16 and MaxDeviation 5 give 8 ± 0.8, so a reading of 8.9 is outside and a
    /// reading of exactly 8.8 is inside.
    /// </summary>
    public bool OutsideMaxDeviation(Value definedTestPoint)
    {
      if (eventResult.CalnProcedure.CalnPointsRef == Constants.EntityRoles.Input)
      {
        if (InputVar.Value.RawReading >  definedTestPoint.RawReading + ((eventResult.CalnProcedure.InstruFunction.Input.Range.Span * MaxDeviation) / 100.0) ||
            InputVar.Value.RawReading <  definedTestPoint.RawReading - ((eventResult.CalnProcedure.InstruFunction.Input.Range.Span * MaxDeviation) / 100.0))
          return true;
        else
          return false;
      }
      else
      {
        if (OutputVar.Value.RawReading >  definedTestPoint.RawReading + ((eventResult.CalnProcedure.InstruFunction.Output.Range.Span * MaxDeviation) / 100.0) ||
            OutputVar.Value.RawReading <  definedTestPoint.RawReading - ((eventResult.CalnProcedure.InstruFunction.Output.Range.Span * MaxDeviation) / 100.0))
          return true;
        else
          return false;
      }
    }

    private ErrCalculation errCalculation
    {
      get { return eventResult.CalnProcedure.InstruFunction.ErrCalculation; }
    }

    /// <summary>
    /// The absolute error of the output against the input is scaled to 100 times the relative
    /// figure for the percent types; any other type returns the absolute error unchanged.
    /// </summary>
    public double Error(ValtaRa.Constants.MeasErrorTypes errType)
    {
      double rslt = errCalculation.AbsMeasErr((double)OutputVar.Value, (double)InputVar.Value);

      switch (errType)
      {
        case Constants.MeasErrorTypes.PercentOfSpan:
          rslt = 100.0 * ErrCalculation.RelativeToSpan(rslt, errCalculation.GetReferenceRange());
          break;
        case Constants.MeasErrorTypes.PercentOfReading:
          rslt = 100.0 * ErrCalculation.RelativeToReading(rslt, errCalculation.CorrValue);
          break;
        case Constants.MeasErrorTypes.PercentOfRate:
          rslt = 100.0 * ErrCalculation.RelativeToRate(rslt, errCalculation.CorrValue, errCalculation.GetReferenceRange());
          break;
        case Constants.MeasErrorTypes.Absolute:
          break;
      }
      return rslt;
    }

    /// <summary>
    /// Applies the same percent conversion to an error value supplied by the caller instead of
    /// computing one from the readings.
    /// </summary>
    public double Error(ValtaRa.Constants.MeasErrorTypes errType, double err)
    {
      switch (errType)
      {
        case Constants.MeasErrorTypes.PercentOfSpan:
          err = 100.0 * ErrCalculation.RelativeToSpan(err, errCalculation.GetReferenceRange());
          break;
        case Constants.MeasErrorTypes.PercentOfReading:
          err = 100.0 * ErrCalculation.RelativeToReading(err, errCalculation.CorrValue);
          break;
        case Constants.MeasErrorTypes.PercentOfRate:
          err = 100.0 * ErrCalculation.RelativeToRate(err, errCalculation.CorrValue, errCalculation.GetReferenceRange());
          break;
        case Constants.MeasErrorTypes.Absolute:
          break;
      }
      return err;
    }

    internal override void ReflectFixedResolutionToResultPoint()
    {
      // Without an event result, procedure or instrument function, the variables keep their
      // defaults.
      if ((eventResult != null) &&
          (eventResult.CalnProcedure != null) &&
          (eventResult.CalnProcedure.InstruFunction != null))
      {
        // Each side is fixed only when its required resolution is defined, and both take the
        // event's rounding mode.
        if (eventResult.CalnProcedure.InstruFunction.Input.RequiredResolutionDefined == true)
        {
          InputVar.RoundAwayFromZero = eventResult.RoundAwayFromZero;
          InputVar.FixedResolution = eventResult.CalnProcedure.InstruFunction.Input.RequiredResolution;
        }
        if (eventResult.CalnProcedure.InstruFunction.Output.RequiredResolutionDefined == true)
        {
          OutputVar.RoundAwayFromZero = eventResult.RoundAwayFromZero;
          OutputVar.FixedResolution = eventResult.CalnProcedure.InstruFunction.Output.RequiredResolution;
        }
      }
    }



    // ------------------------------ File access ------------------------------------

    public ResultPointXmtr(XmlTextReader xmlRd)
    {
      // eventResult is not set by this constructor, so the getters that use it fail until an event
      // result is supplied.
      this.Remark = xmlRd.GetAttribute("Remark");

      // The input Variable comes first and the output Variable second, the order
      // VirtualValueWriter uses.
      XmlHelpers.MoveToNext(xmlRd, typeof(Variable));
      this.InputVar = new Variable(xmlRd);

      XmlHelpers.MoveToNext(xmlRd, typeof(Variable));
      this.OutputVar = new Variable(xmlRd);
    }

    protected override void VirtualValueWriter(XmlTextWriter xmlWr)
    {
      InputVar.WriteValues(xmlWr);
      OutputVar.WriteValues(xmlWr);
    }
	}
}
