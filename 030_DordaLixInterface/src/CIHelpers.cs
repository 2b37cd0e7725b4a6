using System;

namespace DordaLixInterface
{
  /// <summary>
  /// Summary description for CIHelpers
  /// </summary>
  public class CIHelpers
  {
    /// <summary>
    /// Creates a new <see cref="CIHelpers"/> instance.
    /// </summary>
    public CIHelpers()
    {
    }

    /// <summary>
    /// Converts the test points to fixed values.
    /// Converts the list of probably scalable test points to fixed ones.
    /// The scalable values are expressed as fractions of the current span.
    /// E.g. the value 0.25 is replaced by 1.0, 0.75... that is, the current test point values with the same proportion with respect to the current input span limits.
    /// </summary>
    /// <param name="instr">The instrument basesettings</param>
    public static void TestPointsToFixedValues(Instrument instr)
    {
      // Only transmitter and weighing instruments carry test points that can be converted. Any
      // other type throws ERR_NO_TEST_POINTS_DEFINED, including switch and check list instruments,
      // and so does a null argument, because "is" fails on null.
      if (instr is InstrumentXmtr)
      {
        InstrumentXmtr xmtr = (InstrumentXmtr)instr;
        // Returning early when the mode is already Fixed means a second call never rescales values
        // that are already fixed.
        if (xmtr.CalibrationProcedure.TestPointScalabilityMode == ProcedureBase.TestPointScalabilityModes.Fixed)
        {
          // It's already fixed
          return;
        }
        // Undefined means it is unknown whether the values are fractions or actual values, so the
        // call refuses to convert. The exception message is the mode's name.
        if (xmtr.CalibrationProcedure.TestPointScalabilityMode == ProcedureBase.TestPointScalabilityModes.Undefined)
        {
          throw new CommunicationException(xmtr.CalibrationProcedure.TestPointScalabilityMode.ToString(), ComStatus.ERR_INVALID_TEST_POINT_SCALABILITY_MODE);
        }
        xmtr.CalibrationProcedure.TestPointScalabilityMode = ProcedureBase.TestPointScalabilityModes.Fixed;
        // Test points are relative to the output span when TestPointsOnOutput is true, and to the
        // input span otherwise.
        if (xmtr.CalibrationProcedure.TestPointsOnOutput)
        {
          // Example: with an output span of 4 to 20, the fraction 0.25 becomes 4 + 0.25 * 16 = 8.
          xmtr.CalibrationProcedure.TestPoints = ConvertToFixedValues(xmtr.Output.Low, xmtr.Output.High, xmtr.CalibrationProcedure.TestPoints);
        }
        else
        {
          xmtr.CalibrationProcedure.TestPoints = ConvertToFixedValues(xmtr.Input.Low, xmtr.Input.High, xmtr.CalibrationProcedure.TestPoints);
        }
      }
      else if (instr is InstrumentWeighing)
      {
        InstrumentWeighing weighing = (InstrumentWeighing)instr ;
        if (weighing.CalibrationProcedure.TestPointScalabilityMode == ProcedureBase.TestPointScalabilityModes.Fixed)
        {
          // It's already fixed
          return;
        }
        if (weighing.CalibrationProcedure.TestPointScalabilityMode == ProcedureBase.TestPointScalabilityModes.Undefined)
        {
          throw new CommunicationException(weighing.CalibrationProcedure.TestPointScalabilityMode.ToString(), ComStatus.ERR_INVALID_TEST_POINT_SCALABILITY_MODE);
        }
        weighing.CalibrationProcedure.TestPointScalabilityMode = ProcedureBase.TestPointScalabilityModes.Fixed;
        // All four weighing lists are scaled against the input span, e.g. 0 to 200 turns 0.5 into
        // 100. Each list must be non-null, because the conversion reads its Count.
        weighing.CalibrationProcedure.WeighingTestPoints = ConvertToFixedValues(weighing.Input.Low, weighing.Input.High, weighing.CalibrationProcedure.WeighingTestPoints);
        weighing.CalibrationProcedure.EccentricityTestPoints = ConvertToFixedValues(weighing.Input.Low, weighing.Input.High, weighing.CalibrationProcedure.EccentricityTestPoints);
        weighing.CalibrationProcedure.RepeatabilityTestPoints = ConvertToFixedValues(weighing.Input.Low, weighing.Input.High, weighing.CalibrationProcedure.RepeatabilityTestPoints);
        weighing.CalibrationProcedure.MinimumWeightTestPoints = ConvertToFixedValues(weighing.Input.Low, weighing.Input.High, weighing.CalibrationProcedure.MinimumWeightTestPoints);
      }
      else
      {
        // Reached for any instrument that is neither a transmitter nor a weighing instrument,
        // including null.
        throw new CommunicationException(ComStatus.ERR_NO_TEST_POINTS_DEFINED);
      }
    }

    /// <summary>
    /// Converts the test points to scalable values.
    /// Converts the list of probably fixed test points to scalable ones.
    /// The fixed values are expressed as actual values.
    /// E.g. the value 4.0 is replaced by 0.25, and 20.0 is replaced by 0.75 if 4.0 and 20.0 are the current span limits. The proportion is used to calculate the correct percentage value. 
    /// </summary>
    /// <param name="instr">The instrument basesettings</param>
    public static void TestPointsToScalableValues(Instrument instr)
    {
      // This mirrors TestPointsToFixedValues with the opposite target mode. It has the same type
      // checks, the same exceptions and the same choice between input and output span.
      if (instr is InstrumentXmtr)
      {
        InstrumentXmtr xmtr = (InstrumentXmtr)instr;
        if (xmtr.CalibrationProcedure.TestPointScalabilityMode == ProcedureBase.TestPointScalabilityModes.Scalable)
        {
          // It's already scalable
          return;
        }
        if (xmtr.CalibrationProcedure.TestPointScalabilityMode == ProcedureBase.TestPointScalabilityModes.Undefined)
        {
          throw new CommunicationException(xmtr.CalibrationProcedure.TestPointScalabilityMode.ToString(), ComStatus.ERR_INVALID_TEST_POINT_SCALABILITY_MODE);
        }
        xmtr.CalibrationProcedure.TestPointScalabilityMode = ProcedureBase.TestPointScalabilityModes.Scalable;
        if (xmtr.CalibrationProcedure.TestPointsOnOutput)
        {
          // Example: with an output span of 4 to 20, the value 8 becomes (8 - 4) / 16 = 0.25.
          xmtr.CalibrationProcedure.TestPoints = ConvertToScalableValues(xmtr.Output.Low, xmtr.Output.High, xmtr.CalibrationProcedure.TestPoints);
        }
        else
        {
          xmtr.CalibrationProcedure.TestPoints = ConvertToScalableValues(xmtr.Input.Low, xmtr.Input.High, xmtr.CalibrationProcedure.TestPoints);
        }
      }
      else if (instr is InstrumentWeighing)
      {
        InstrumentWeighing weighing = (InstrumentWeighing)instr;
        if (weighing.CalibrationProcedure.TestPointScalabilityMode == ProcedureBase.TestPointScalabilityModes.Scalable)
        {
          // It's already scalable
          return;
        }
        if (weighing.CalibrationProcedure.TestPointScalabilityMode == ProcedureBase.TestPointScalabilityModes.Undefined)
        {
          throw new CommunicationException(weighing.CalibrationProcedure.TestPointScalabilityMode.ToString(), ComStatus.ERR_INVALID_TEST_POINT_SCALABILITY_MODE);
        }
        weighing.CalibrationProcedure.TestPointScalabilityMode = ProcedureBase.TestPointScalabilityModes.Scalable;
        // The same input span is used for all four lists. If Input.Low equals Input.High, each
        // list comes back empty.
        weighing.CalibrationProcedure.WeighingTestPoints = ConvertToScalableValues(weighing.Input.Low, weighing.Input.High, weighing.CalibrationProcedure.WeighingTestPoints);
        weighing.CalibrationProcedure.EccentricityTestPoints = ConvertToScalableValues(weighing.Input.Low, weighing.Input.High, weighing.CalibrationProcedure.EccentricityTestPoints);
        weighing.CalibrationProcedure.RepeatabilityTestPoints = ConvertToScalableValues(weighing.Input.Low, weighing.Input.High, weighing.CalibrationProcedure.RepeatabilityTestPoints);
        weighing.CalibrationProcedure.MinimumWeightTestPoints = ConvertToScalableValues(weighing.Input.Low, weighing.Input.High, weighing.CalibrationProcedure.MinimumWeightTestPoints);
      }
      else
      {
        throw new CommunicationException(ComStatus.ERR_NO_TEST_POINTS_DEFINED);
      }
    }

    /// <summary>
    /// Converts all test points in rngeMin to rngeMax range to fixed values.
    /// </summary>
    /// <param name="rngeMin"></param>
    /// <param name="rngeMax"></param>
    /// <param name="TestPoints"></param>
    /// <returns></returns>
    static private System.Collections.Generic.List<TestPoint> ConvertToFixedValues(double rngeMin, double rngeMax, System.Collections.Generic.List<TestPoint> TestPoints)
    {
      // The span is signed (High - Low), not absolute as in IOBlockSpanBase.Span. A reversed span
      // maps downward: from 20 to 4, 0.25 gives 20 + 0.25 * -16 = 16. A zero span maps every
      // fraction to Low.
      Value rnge = new Value(rngeMax - rngeMin);
      Value rngeMin_value = new Value(rngeMin);
      // A new list is built and returned, and the list passed in is left as it was. A null list
      // throws when Count is read.
      System.Collections.Generic.List<TestPoint> retTestPoints = new System.Collections.Generic.List<TestPoint>();
      for (int i = 0; i < TestPoints.Count; i++)
      {
        // A point with undefined resolution leaves the result's significant numbers as they are.
        int significantNumbers = int.MaxValue;
        if (!TestPoints[i].Value.UndefinedResolution)
        {
          significantNumbers = TestPoints[i].Value.SignificantNumbers;
        }
        Value value = rngeMin_value + TestPoints[i].Value * rnge;
        // A fixed value never reports more significant numbers than its fraction had, even if the
        // multiplication produced more.
        value.SignificantNumbers = Math.Min(significantNumbers, value.SignificantNumbers);
        // MaxDeviation and Remark are passed on unchanged, and only the value is rescaled.
        retTestPoints.Add(new TestPoint(value, TestPoints[i].MaxDeviation, TestPoints[i].Remark));
      }
      return retTestPoints;
    }

    /// <summary>
    /// Converts all test points in rngeMin to rngeMax range to scalable values.
    /// </summary>
    /// <param name="rngeMin"></param>
    /// <param name="rngeMax"></param>
    /// <param name="TestPoints"></param>
    /// <returns></returns>
    static private System.Collections.Generic.List<TestPoint> ConvertToScalableValues(double rngeMin, double rngeMax, System.Collections.Generic.List<TestPoint> TestPoints)
    {
      Value rnge = new Value(rngeMax - rngeMin);
      Value rngeMin_value = new Value(rngeMin);
      System.Collections.Generic.List<TestPoint> retTestPoints = new System.Collections.Generic.List<TestPoint>();
      // A span whose size is no larger than double.Epsilon, including zero, skips the loop and
      // returns an empty list instead of dividing by it. A reversed span still passes because of
      // Math.Abs.
      if (Math.Abs(rnge) > double.Epsilon)
      {
        for (int i = 0; i < TestPoints.Count; i++)
        {
          int significantNumbers = 0;
          if (!TestPoints[i].Value.UndefinedResolution)
          {
            significantNumbers = TestPoints[i].Value.SignificantNumbers;
          }
          // Example: with a span of 4 to 20, the value 8 gives (8 - 4) / 16 = 0.25. With the span
          // reversed to 20 to 4, it gives (8 - 20) / -16 = 0.75.
          Value value = (TestPoints[i].Value - rngeMin_value) / rnge;
          // Math.Max is used here, unlike Math.Min in the fixed conversion. The fraction keeps at
          // least as many significant numbers as the original value had.
          value.SignificantNumbers = Math.Max(significantNumbers, value.SignificantNumbers);
          retTestPoints.Add(new TestPoint(value, TestPoints[i].MaxDeviation, TestPoints[i].Remark));
        }
      }
      return retTestPoints;
    }
  }
}
