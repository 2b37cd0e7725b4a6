/*
 * Represents one measured point of a scale calibration: an input and an output ScaleVariable plus
 * tare, additional-weight, substitution and uncertainty values that start as NaN. Errors are
 * computed on each read: CorrectedOutput takes tare and additional weight off the output reading,
 * Error passes it with the input to the instrument function's ErrCalculation and rescales the
 * absolute error, and the display properties round it to a resolution picked from the procedure's
 * reference side and the accuracy class limit. Passed checks the displayed error against that
 * limit. XML holds the weights and point data as attributes, then the input and output
 * ScaleVariable elements in that order.
 */
using System;
using System.Xml;
using ValtaRa.Constants;

namespace ValtaRa
{
  [Serializable]

  public class ResultPointScale : ResultPointBase
  {
    /// <summary>
    /// Stored and read as XML attributes; when the attributes are absent on load, PointNumber stays
    /// 0 and IsCentricPoint stays false.
    /// </summary>
    public int PointNumber;
    public bool IsCentricPoint;
    /// <summary>
    /// Input and output readings; IsValid, IsSkipped and IsEmpty look only at their ReadingStatus
    /// values, and the XML constructor replaces both.
    /// </summary>
    public ScaleVariable InputVar = new ScaleVariable(EntityRoles.Input);
    public ScaleVariable OutputVar = new ScaleVariable(EntityRoles.Output);
    /// <summary>
    /// Every Value here starts as NaN with away-from-zero rounding; only the tare,
    /// additional-weight and substitution values are read from or written to XML, so the
    /// uncertainty and deviation fields keep NaN after loading unless set in code.
    /// </summary>
    public Value TareWeight = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
    public Value AdditionalWeight = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
    public Value EccentricityUncertainty = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
    public Value RepeatabilityUncertainty = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
    public Value HysteresisUncertainty = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
    public Value LoadResolutionUncertainty = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
    public Value NoLoadResolutionUncertainty = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
    public Value SubstitutionLoad = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
    public Value SubstitutionLoadUncertainty = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
    public Value ExpandedUncertainty = new Value(Double.NaN, Value.UseAwayFromZeroRounding);

    public Value AbsoluteStandardDeviation = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
    public Value AbsoluteStandardDeviationOfAverage = new Value(Double.NaN, Value.UseAwayFromZeroRounding);
    public Value StandardDeviation = new Value(Double.NaN, Value.UseAwayFromZeroRounding);

    #region ctor

    /// <summary>
    /// Constructor used during deserialization of an <see cref="ResultPoint"/>
    /// </summary>
    public ResultPointScale()
    {
    }

    /// <summary>
    /// Constructor used when a client creates a new <see cref="ResultPoint"/>. Observe that
    /// the <see cref="EventResult"/>, which each <see cref="ResultPoint"/> must have access to,
    /// will automatically add the result point to its
    /// <see cref="EventResult.ResultPoints"/> collection.
    /// </summary>
    public ResultPointScale(EventResult eventResult)
      : base(eventResult)
    {
      // AppSettings may be null; then formatting by d value is switched off for both variables
      // instead of being taken from the settings.
      if (eventResult.InstruFunction.AppSettings != null)
      {
        InputVar.FormatAccordingTodValue = eventResult.InstruFunction.AppSettings.FormatAccordingTodValue;
        OutputVar.FormatAccordingTodValue = eventResult.InstruFunction.AppSettings.FormatAccordingTodValue;
      }
      else
      {
        InputVar.FormatAccordingTodValue = false;
        OutputVar.FormatAccordingTodValue = false;
      }

      // Both variables ask the owning event result, through this delegate, whether to format by d
      // value.
      InputVar.FormatDelegate = new FormatAccordingTodValueDelegate(this.eventResult.GetFormatAccordingTodValue);
      OutputVar.FormatDelegate = new FormatAccordingTodValueDelegate(this.eventResult.GetFormatAccordingTodValue);
    }

    #endregion

    #region columns

    /// <summary>
    /// Absolute error rounded only by the event result's rounding rule, without the display
    /// resolution; NaN when either reading has an error status.
    /// </summary>
    public Value AbsError
    {
      get
      {
        if (!IsValid)
        {
          return new Value(double.NaN, Value.UseAwayFromZeroRounding);
        }

        return new Value(Error(MeasErrorTypes.Absolute), eventResult.RoundAwayFromZero);
      }
    }

    /// <summary>
    /// The error is calculated with the original number of decimals, 
    /// the result is presented with the number of decimals within the accuracy class of the point.
    /// </summary>
    public Value AbsDispError
    {
      get
      {
        // Stays at 2 decimals if the reference side is none of OUTPUT, INPUT or PROJECTEDINPUT.
        int resolution = 2;

        if (!IsValid)
        {
          return new Value(double.NaN, Value.UseAwayFromZeroRounding);
        }

        if (((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits.ErrorCalculation.ReferenceSide ==
            ErrCalculation.ReferenceSides.OUTPUT)
        {
          resolution = OutputVar.Value.Resolution;
        }
        else
        {
          if (
            ((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits.ErrorCalculation.ReferenceSide ==
            ErrCalculation.ReferenceSides.INPUT
            ||
            ((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits.ErrorCalculation.ReferenceSide ==
            ErrCalculation.ReferenceSides.PROJECTEDINPUT)
          {
            resolution = InputVar.Value.Resolution;
          }
        }

        // Takes the smaller decimal count of the reference side and the accuracy class limit.
        // Example: output resolution 3 and a limit with resolution 1 give 1 decimal, so the error
        // is never shown finer than the limit it is judged against.
        resolution = Math.Min(resolution,
                              errCalculation.ScaleAccuracyClassLimit(InputVar.Value, OutputVar.Value, eventResult, true).
                                Resolution);

        return Value.ValueWithPreRounding(Error(MeasErrorTypes.Absolute), resolution, eventResult.RoundAwayFromZero);
      }
    }

    public Value AbsErrorConvertedToInput
    {
      get
      {
        if (!IsValid)
        {
          return new Value(double.NaN, Value.UseAwayFromZeroRounding);
        }

        // The ErrCalculation is the instrument function's shared object, so its ReferenceSide is
        // switched to INPUT only for this call and restored afterwards; the other properties read
        // the same object and would otherwise see INPUT.
        ErrCalculation.ReferenceSides side = errCalculation.ReferenceSide;
        errCalculation.ReferenceSide = ErrCalculation.ReferenceSides.INPUT;
        Value valueToReturn = new Value(errCalculation.AbsMeasErr((double) CorrectedOutput, (double) InputVar.Value),
                                        eventResult.RoundAwayFromZero);
        errCalculation.ReferenceSide = side;
        return valueToReturn;
      }
    }

    /// <summary>
    /// CorrectedOutput will be CorrectedOutput reading from scale, including the correction
    /// for wheight users decide to add to, (for instanse) get the passed tolerance for the reading.
    /// 
    /// remark: the formula below for correction is used for when the additional weight is set to 1.0 kg
    /// this is a guess attribute to 1.0kg could be any number as long as CorrectedOutput will be positive
    /// </summary>
    public Value CorrectedOutput
    {
      get
      {
        // With a positive additional weight the output is shifted up by half a scale division at
        // the input load and the additional weight is removed; a legal tare is subtracted too.
        // Example: output 100.0, tare 2.0, division 0.1, additional 1.0 gives 98.0 + 0.05 - 1.0 =
        // 97.05, rounded to the output resolution.
        if (!AdditionalWeight.IsIllegalValue && AdditionalWeight.Reading > 0)
        {
          double divisionInput = errCalculation.GetScaleDivisionForInputValue(eventResult, InputVar.Value);
          if (!TareWeight.IsIllegalValue)
          {
            return new Value((double)(OutputVar.Value - TareWeight) + divisionInput/2 - (double)AdditionalWeight,
                             OutputVar.Value.Resolution, eventResult.RoundAwayFromZero);
          }
          else
          {
            return new Value((double)OutputVar.Value + divisionInput/2 - (double)AdditionalWeight, OutputVar.Value.Resolution,
                             eventResult.RoundAwayFromZero);
          }
        }
        else if (!TareWeight.IsIllegalValue && TareWeight.Reading > 0)
        {
          // Without additional weight only a legal, positive tare is subtracted; a zero or
          // negative tare leaves the output as read.
          return new Value((double)(OutputVar.Value - TareWeight), OutputVar.Value.Resolution, eventResult.RoundAwayFromZero);
        }
        else
        {
          // No correction applies, so the output reading is returned as it is.
          return OutputVar.Value;
        }
      }
    }

    public virtual Value DispError
    {
      get
      {
        if (!IsValid)
        {
          return new Value(double.NaN, Value.UseAwayFromZeroRounding);
        }

        // This default of 2 decimals is kept when the procedure has no ScaleErrorLimits.
        int resolution = 2;

        if (((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits != null)
        {
          if (((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits.ErrorCalculation.DisplayErrorType ==
              MeasErrorTypes.Absolute)
          {
            if (((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits.ErrorCalculation.ReferenceSide ==
                ErrCalculation.ReferenceSides.OUTPUT)
            {
              resolution = OutputVar.Value.Resolution;
            }
            else
            {
              if (
                ((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits.ErrorCalculation.ReferenceSide ==
                ErrCalculation.ReferenceSides.INPUT
                ||
                ((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits.ErrorCalculation.ReferenceSide ==
                ErrCalculation.ReferenceSides.PROJECTEDINPUT)
              {
                resolution = InputVar.Value.Resolution;
              }
            }

             resolution = Math.Min(resolution, 
                        errCalculation.ScaleAccuracyClassLimit(InputVar.Value, OutputVar.Value, eventResult, true).Resolution);
          }
          else
          {
            // For relative display types the decimals come only from the accuracy class limit, not
            // from either reading side.
            resolution = errCalculation.ScaleAccuracyClassLimit(InputVar.Value, OutputVar.Value, eventResult, true).
              Resolution;
          }
        }


        if (errCalculation != null)
        {
          // The error type shown comes from the instrument function's ErrCalculation, while the
          // resolution branch above reads the procedure's ScaleErrorLimits.ErrorCalculation.
          return Value.ValueWithPreRounding(Error(errCalculation.DisplayErrorType), resolution,
                                            eventResult.RoundAwayFromZero);
        }
        else
        {
          return new Value(double.NaN, Value.UseAwayFromZeroRounding);
        } // End of if/else
      }
    }

    public Value USP41AccuracyDispError
    {
      get
      {
        if (!IsValid)
        {
          return new Value(double.NaN, Value.UseAwayFromZeroRounding);
        }

        // USP41 accuracy is shown as percent of load with 0 decimals, unless the procedure's USP41
        // accuracy limit has a defined resolution, whose decimal count is then used.
        int resolution = 0;

        if (((CalnProcedureScale)eventResult.CalnProcedure) != null && ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits != null)
        {
          if(!((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.USP41RepeatabilityAccuracyLimit.UndefinedResolution)
          {
            resolution = ((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.USP41RepeatabilityAccuracyLimitResolution;
          }
        }

        

        if (errCalculation != null)
        {
          return Value.ValueWithPreRounding(Error(MeasErrorTypes.PercentOfLoad), resolution,
                                            eventResult.RoundAwayFromZero);
        }
        else
        {
          return new Value(double.NaN, Value.UseAwayFromZeroRounding);
        } // End of if/else
      }
    }

    #endregion

    public override bool IsValid
    {
      get
      {
        // A point counts as valid only when both readings have no error; the error properties
        // return NaN otherwise.
        return (InputVar.ReadingStatus == ReadingStatuses.NoError) &&
               (OutputVar.ReadingStatus == ReadingStatuses.NoError);
      }
    }

    public override bool IsEmpty
    {
      get
      {
        // Empty requires both readings skipped and no remark, so a skipped point carrying a remark
        // is not empty.
        return (InputVar.ReadingStatus == ReadingStatuses.SkippedValue) &&
               (OutputVar.ReadingStatus == ReadingStatuses.SkippedValue) && string.IsNullOrEmpty(Remark);
      }
    }

    public override bool IsSkipped
    {
      get
      {
        // Skipped if either reading was skipped, which lets Passed return true unless a reading
        // has an abnormal status.
        return (InputVar.ReadingStatus == ReadingStatuses.SkippedValue) ||
               (OutputVar.ReadingStatus == ReadingStatuses.SkippedValue);
      }
    }

    #region Methods

    /// <summary>
    /// The point has passed the test if the displayed error is within the MPE
    /// </summary>
    public virtual bool Passed
    {
      get
      {
        // Order of checks: an abnormal reading fails the point before anything else, then a NaN
        // RejectIfScaleError1 reading or a skipped point passes it without comparing errors.
        if (InputVar.AbnormalStatus || OutputVar.AbnormalStatus)
        {
          return false;
        }
        if (double.IsNaN(((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits.RejectIfScaleError1.Reading))
        {
          return true;
        }
        else
        {
          if (IsSkipped)
          {
            return true;
          }
          else
          {
            // Compares the rounded displayed error with the limit requested for the corrected
            // output rather than the raw output; the bound is inclusive. Example: DispError -0.04
            // against a limit of 0.05 passes, 0.06 fails, exactly 0.05 passes.
            return (Math.Abs(DispError.Reading) <=
                    (double)errCalculation.ScaleAccuracyClassLimit(InputVar.Value, CorrectedOutput, eventResult, true));
          }
        }
      }
    }

    public bool USP41PassedAccuracy
    {
      get
      {
        // An illegal USP41 accuracy limit means the check is not applied and the point passes.
        if (((CalnProcedureScale) eventResult.CalnProcedure) != null &&
            ((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits != null)
        {
          if (((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits.USP41RepeatabilityAccuracyLimit.
            IsIllegalValue)
          {
            return true;
          }
        }

        // Also passes when the displayed USP41 error is illegal or no limits exist; the displayed
        // error is recomputed on each access here.
        if (!USP41AccuracyDispError.IsIllegalValue && ((CalnProcedureScale)eventResult.CalnProcedure) != null &&
            ((CalnProcedureScale) eventResult.CalnProcedure).ScaleErrorLimits != null)
        {
          return (Math.Abs(USP41AccuracyDispError.Reading) <=
            (double)((CalnProcedureScale)eventResult.CalnProcedure).ScaleErrorLimits.USP41RepeatabilityAccuracyLimit);
        }
        return true;
      }
    }
    public bool OutsideMaxDeviation(Value definedTestPoint)
    {
      // Checks the reading on the side the calibration points are defined on against the defined
      // test point plus or minus MaxDeviation percent of that side's range span; values exactly on
      // the bound are inside. Example: span 200 and MaxDeviation 5 give a band of ±10, so an input
      // of 111 around a test point of 100 is outside.
      if (eventResult.CalnProcedure.CalnPointsRef == EntityRoles.Input)
      {
        if (InputVar.Value.RawReading >
            definedTestPoint.RawReading +
            eventResult.CalnProcedure.InstruFunction.Input.Range.Span*MaxDeviation/100.0d ||
            InputVar.Value.RawReading <
            definedTestPoint.RawReading -
            eventResult.CalnProcedure.InstruFunction.Input.Range.Span*MaxDeviation/100.0d)
        {
          return true;
        }
        else
        {
          return false;
        }
      }
      else //CalnPointRef == EntityRefs.Output
      {
        // Any reference other than Input falls through to the output reading and the output span.
        if (OutputVar.Value.RawReading >
            definedTestPoint.RawReading +
            eventResult.CalnProcedure.InstruFunction.Output.Range.Span*MaxDeviation/100.0d ||
            OutputVar.Value.RawReading <
            definedTestPoint.RawReading -
            eventResult.CalnProcedure.InstruFunction.Output.Range.Span*MaxDeviation/100.0d)
        {
          return true;
        }
        else
        {
          return false;
        }
      }
    }

    private ErrCalculation errCalculation
    {
      // Looked up through the event result on every access, so all properties use the instrument
      // function's current ErrCalculation, the same object AbsErrorConvertedToInput changes for
      // the length of its call.
      get { return eventResult.CalnProcedure.InstruFunction.ErrCalculation; }
    }

    /// <summary>
    /// Calculates the error of the given type.
    /// </summary>
    /// <returns>The error of the given type.</returns>
    public double Error(MeasErrorTypes errType)
    {
      // The absolute error always comes from CorrectedOutput, not the raw output, so tare and
      // additional weight are removed before any scaling.
      double absMeasErr = errCalculation.AbsMeasErr((double) CorrectedOutput, (double) InputVar.Value);

      // An error type without a case here falls through and the absolute error is returned
      // unchanged.
      switch (errType)
      {
        case MeasErrorTypes.PercentOfAccuracyClassLimit:
          absMeasErr =
            100.0d *
            ErrCalculation.RelativeToAccuracyClassLimit(absMeasErr,
                                                        (double)
                                                        errCalculation.ScaleAccuracyClassLimit(InputVar.Value, CorrectedOutput, eventResult, true));
          break;
        case MeasErrorTypes.PercentOfLoad:
          // Percent of load is taken relative to the input reading, not the output.
          absMeasErr = 100.0d*ErrCalculation.RelativeToReading(absMeasErr, (double) InputVar.Value);
          break;
        case MeasErrorTypes.Absolute:
          // Do nothing, the error is already calculated
          break;
      }

      return absMeasErr;
    }

    /// <summary>
    /// Applies the same scaling as Error(errType) to an error computed elsewhere, using this
    /// point's input reading and accuracy class limit.
    /// </summary>
    public double Error(MeasErrorTypes errType, double err)
    {
      switch (errType)
      {
        case MeasErrorTypes.PercentOfAccuracyClassLimit:
          err =
            100.0d *
            ErrCalculation.RelativeToAccuracyClassLimit(err,
                                                        (double)
                                                        errCalculation.ScaleAccuracyClassLimit(InputVar.Value, CorrectedOutput, eventResult, true));
          break;
        case MeasErrorTypes.PercentOfLoad:
          err = 100.0d*ErrCalculation.RelativeToReading(err, (double) InputVar.Value);
          break;
        case MeasErrorTypes.Absolute:
          // Do nothing, the error is already calculated
          break;
      }

      return err;
    }

    internal override void ReflectFixedResolutionToResultPoint()
    {
      // Not an Option instr type
    }

    #endregion

    #region xml

    public ResultPointScale(XmlTextReader xmlRd, EventResult eventResult)
      : base(eventResult)
    {
      // Only these attributes are read; a missing weight attribute reaches Value as null because
      // GetAttribute returns null for it.
      Remark = xmlRd.GetAttribute("Remark");
      TareWeight = new Value(xmlRd.GetAttribute(("TareWeight")), this.eventResult.RoundAwayFromZero);
      AdditionalWeight = new Value(xmlRd.GetAttribute("AdditionalWeight"), this.eventResult.RoundAwayFromZero);
      SubstitutionLoad = new Value(xmlRd.GetAttribute(("SubstitutionLoad")), this.eventResult.RoundAwayFromZero);
      SubstitutionLoadUncertainty = new Value(xmlRd.GetAttribute("SubstitutionLoadUncertainty"), this.eventResult.RoundAwayFromZero);

      if (xmlRd.GetAttribute("PointNumber") != null)
      {
        PointNumber = XmlConvert.ToInt32(xmlRd.GetAttribute("PointNumber"));
      }

      if (xmlRd.GetAttribute("IsCentricPoint") != null)
      {
        IsCentricPoint = XmlConvert.ToBoolean(xmlRd.GetAttribute("IsCentricPoint"));
      }

      // Reads until this point's end element; GetType().Name lets a derived class stop at its own
      // element name.
      while (xmlRd.Read())
      {
        switch (xmlRd.NodeType)
        {
          case XmlNodeType.Element:
            if (xmlRd.Name == typeof (ScaleVariable).Name)
            {
              // The first ScaleVariable element becomes the input and the next one the output,
              // matching the order VirtualValueWriter writes them; swapping either side would
              // exchange input and output on load.
              InputVar = new ScaleVariable(xmlRd, false,
                                           new FormatAccordingTodValueDelegate(this.eventResult.
                                                                               GetFormatAccordingTodValue));
              XmlHelpers.MoveToNext(xmlRd, typeof (ScaleVariable));
              OutputVar = new ScaleVariable(xmlRd, false,
                                            new FormatAccordingTodValueDelegate(this.eventResult.
                                                                                GetFormatAccordingTodValue));
            }
            break;
          case XmlNodeType.EndElement:
            if (xmlRd.Name == GetType().Name)
            {
              return;
            }
            break;
        } // End of switch
      } // End of while
    }

    protected override void VirtualValueWriter(XmlTextWriter xmlWr)
    {
      // Attributes are written before the variables because XmlTextWriter cannot add attributes
      // once child elements have started.
      xmlWr.WriteAttributeString("TareWeight", TareWeight.ToString());
      xmlWr.WriteAttributeString("AdditionalWeight", AdditionalWeight.ToString());
      xmlWr.WriteAttributeString("SubstitutionLoad", SubstitutionLoad.ToString());
      xmlWr.WriteAttributeString("SubstitutionLoadUncertainty", SubstitutionLoadUncertainty.ToString());

      xmlWr.WriteAttributeString("PointNumber", PointNumber.ToString());
      xmlWr.WriteAttributeString("IsCentricPoint", XmlConvert.ToString(IsCentricPoint));

      InputVar.WriteValues(xmlWr);
      OutputVar.WriteValues(xmlWr);
    }

    #endregion

  }

}
