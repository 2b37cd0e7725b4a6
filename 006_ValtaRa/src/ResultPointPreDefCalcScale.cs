/*
 * Holds a scale result point whose displayed error, expanded uncertainty and pass result are given
 * at construction; DispError and Passed return them instead of deriving them from the readings.
 */
using System;

namespace ValtaRa
{
  [Serializable]
  public class ResultPointPreDefCalcScale : ResultPointScale
  {
    private readonly Value dispError;
    private readonly bool passed;

    public ResultPointPreDefCalcScale(EventResult eventResult, Value dispError, Value expandedUncertainty, bool passed) : base(eventResult)
    {
      this.dispError = dispError;
      ExpandedUncertainty = expandedUncertainty;
      this.passed = passed;
    }
    public override Value DispError
    { get
    {
      return dispError;
    }
    }
    public override bool Passed
    {
      get
      {
        return passed;
      }
    }

  }
}
