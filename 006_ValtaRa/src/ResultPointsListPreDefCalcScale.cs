/*
 * Holds the summary of a scale calibration's result points with every figure supplied at
 * construction: maximum displayed error, zero and span error, hysteresis, non-conformity, standard
 * deviations, minimum-weight uncertainty, USP41 values, completeness and additional error status.
 * The overrides return these stored values; error figures without a defined resolution are shown
 * with 3 decimals and the two standard deviations with 5. USP41 values are kept only when the
 * procedure runs the USP41 repeatability test.
 */
using System;
using ValtaRa.Constants;

namespace ValtaRa
{
  [Serializable]

  public class ResultPointsListPreDefCalcScale : ResultPointsListScale
  {
    /// <summary>
    /// Summary figures fixed at construction; a getter may return a new Value with a default
    /// resolution but never changes these fields.
    /// </summary>
    private readonly Value maxDispError;
    private readonly Value zeroError;
    private readonly Value spanError;
    private readonly Value maxHysteresis;
    private readonly Value maxNonConformity;

    private readonly Value scaleRepeatabilityStdDeviation;
    private readonly Value scaleMinimumWeightStdDeviation;
    private readonly Value scaleMinimumWeightUncertainty;

    // USP41 reapeatability
    private readonly Value maxAccuracyDispError;
    /// <summary>
    /// Set only when the procedure runs the USP41 repeatability test; otherwise these and
    /// maxAccuracyDispError stay null.
    /// </summary>
    private readonly Value theoreticalMinimumWeight;
    private readonly Value calculatedMinimumWeight;

    private readonly bool incompleteCalibration;

    private readonly AdditionalErrorStatuses additionalErrorStatus;

    internal ResultPointsListPreDefCalcScale(EventResult eventResult,
      Value maxDispError,
      Value zeroError,
      Value spanError,
      Value maxHysteresis,
      Value maxNonConformity,
      Value scaleRepeatabilityStdDeviation,
      Value scaleMinimumWeightStdDeviation,
      Value scaleMinimumWeightUncertainty,
      Value maxAccuracyDispError,
      Value theoreticalMinimumWeight,
      Value calculatedMinimumWeight,
      bool incompleteCalibration,
      AdditionalErrorStatuses additionalErrorStatus)
      : base(eventResult)
    {
      // The cast requires the event's procedure to be a CalnProcedureScale; without the USP41 test
      // the three USP41 arguments are dropped, so their getters return null.
      if(((CalnProcedureScale)eventResult.CalnProcedure).USP41RepeatabilityTest)
      {
        this.maxAccuracyDispError = maxAccuracyDispError;
        this.theoreticalMinimumWeight = theoreticalMinimumWeight;
        this.calculatedMinimumWeight = calculatedMinimumWeight;
      }

      this.maxDispError = maxDispError;
      this.zeroError = zeroError;
      this.spanError = spanError;
      this.maxHysteresis = maxHysteresis;
      this.maxNonConformity = maxNonConformity;
      this.scaleRepeatabilityStdDeviation = scaleRepeatabilityStdDeviation;
      this.scaleMinimumWeightStdDeviation = scaleMinimumWeightStdDeviation;
      this.scaleMinimumWeightUncertainty = scaleMinimumWeightUncertainty;

      this.incompleteCalibration = incompleteCalibration;
      this.additionalErrorStatus = additionalErrorStatus;

    }

    public override Value MaxDispError
    {
      get
      {
        // A value without a defined resolution gets 3 decimals, built anew from its number on each
        // read; one with a resolution is returned as stored.
        if(maxDispError.UndefinedResolution)
        {
          return new Value((double) maxDispError, 3, eventResult.RoundAwayFromZero);
        }
        else
        {
          return maxDispError;
        }
      }
    }

    public override Value ZeroError
    {
      get
      {
        if(zeroError.UndefinedResolution)
        {
          return new Value((double)zeroError , 3, eventResult.RoundAwayFromZero);
        }
        else
        {
          return zeroError;
        }
      }
    }

    public override Value SpanError
    {
      get
      {
        if(spanError.UndefinedResolution)
        {
          return new Value((double) spanError, 3, eventResult.RoundAwayFromZero);
        }
        else
        {
          return spanError;
        }
      }
    }

    public override Value MaxHysteresis
    {
      get
      {
        if(maxHysteresis.UndefinedResolution)
        {
          return new Value((double) maxHysteresis, 3, eventResult.RoundAwayFromZero);
        }
        else
        {
          return maxHysteresis;
        }
      }
    }

    public override Value MaxNonConformity
    {
      get
      {
        if(maxNonConformity.UndefinedResolution)
        {
          return new Value((double) maxNonConformity , 3, eventResult.RoundAwayFromZero);
        }
        else
        {
          return maxNonConformity;
        }
      }
    }

    public override Value ScaleRepeatabilityStdDeviation
    {
      get
      {
        if(scaleRepeatabilityStdDeviation.UndefinedResolution)
        {
          // Standard deviations default to 5 decimals instead of 3.
          return new Value((double) scaleRepeatabilityStdDeviation, 5, eventResult.RoundAwayFromZero);
        }
        else
        {
          return scaleRepeatabilityStdDeviation;
        }
      }
    }

    public override Value ScaleMinimumWeightStdDeviation
    {
      get
      {
        if(scaleMinimumWeightStdDeviation.UndefinedResolution)
        {
          return new Value((double) scaleMinimumWeightStdDeviation , 5, eventResult.RoundAwayFromZero);
        }
        else
        {
          return scaleMinimumWeightStdDeviation;
        }
      }
    }

    public override Value ScaleMinimumWeightUncertainty
    {
      get
      {
        // Returned as stored, with no default resolution applied.
        return scaleMinimumWeightUncertainty;
      }
    }
 
    public override Value ScaleUSP41Repeatability
    {
      get
      {
        // Returns the same stored minimum-weight uncertainty as ScaleMinimumWeightUncertainty, not
        // a separate USP41 value.
        return scaleMinimumWeightUncertainty;
      }
    }

    public override Value ScaleUSP41RepeatabilityMaxAccuracyError
    {
      get
      {
        // Null unless the USP41 repeatability test was enabled at construction.
        return maxAccuracyDispError;
      }
    }

    public override Value USP41RepeatabilityTheoreticalMinimumWeight
    {
      get
      {
        return theoreticalMinimumWeight;
      }
    }

    public override Value USP41RepeatabilityCalculatedMinimumWeight
    {
      get
      {
        return calculatedMinimumWeight;
      }
    }

    public override bool IncompleteCalibration(bool beforeSaving, RepeatTypes repeatType)
    {
      // Both arguments are ignored; the result is the flag passed to the constructor.
      return incompleteCalibration;
    }

    public override AdditionalErrorStatuses AdditionalErrorStatus(AdditionalErrorStatuses donotusethisparameter)
    {
      // The argument is ignored and the stored status is returned.
      return additionalErrorStatus;
    }

  } // End of class ResultPointsListPreDefCalcScale
} // End of namespace
