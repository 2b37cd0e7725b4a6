/*
 * Carries a result point whose displayed error, pass flag, error limit and significance are
 * supplied by the caller and stored, replacing the calculations that ResultPointXmtr otherwise
 * performs.
 */
using System;

namespace ValtaRa
{
  [Serializable()]
  public class ResultPointPreDefCalcXmtr : ResultPointXmtr
	{
    Value dispError;
    bool passed;
    Value errorLimitAtCalibrationPoint;
    Value errorSignificance;

    public ResultPointPreDefCalcXmtr(EventResult eventResult, Value dispError, Value expandedUncertainty,
                       bool passed, Value errorLimitAtCalibrationPoint, Value errorSignificance)
      : base(eventResult) 
    {
      this.dispError = dispError;
      this.ExpandedUncertainty = expandedUncertainty;
      this.passed = passed;
      this.errorLimitAtCalibrationPoint = errorLimitAtCalibrationPoint;
      this.errorSignificance = errorSignificance;
    }

    public override Value DispError
    {
      get { return dispError; }
    }

    public override bool Passed
    {
      get { return passed; }
    }

    public override Value ErrorSignificance
    {
      get
      {
        // The stored significance is rebuilt with resolution 1 and the event's rounding mode on
        // every read.
        return new Value((double)errorSignificance, 1, eventResult.RoundAwayFromZero);
      }
    }

    public override Value ErrorLimitAtCalibrationPoint
    {
      get
      {
        // The stored limit takes its resolution from the procedure's ErrLimits, so ErrLimits must
        // not be null here.
        return new Value((double)errorLimitAtCalibrationPoint, eventResult.CalnProcedure.ErrLimits.Resolution, eventResult.RoundAwayFromZero);
      }
    }
  }
}
