/*
 * Builds small calibration setups in memory and checks what the result classes compute from them.
 * These include point errors, pass or fail against error limits, switch statistics, scale limits
 * by load range, expanded uncertainty, calibration intervals, sensor conversions, the choice of
 * module specifications and XML round trips. Helpers create an InstrumentFunction with input and
 * output blocks, wrap it in a procedure carrying limits and return an EventResult. A test then
 * creates a repeat from that result and fills its points, so each point is judged by the procedure
 * it came from.
 */
using System;
using System.Collections.Generic;
using System.Xml.Linq;
using PrivoTia;
using ValtaRa;
using ValtaRa.Constants;
using Xunit;
using Range = ValtaRa.Range;

namespace ValtaRa.Tests
{
    public class CalibrationResultTests
    {
        /// <summary>
        /// Shorthand for a Value with a reading and a resolution in decimals; the switch average
        /// shows two decimals becoming three. The flag is true throughout this file.
        /// </summary>
        static Value V(double reading, int resolution)
        {
            return new Value(reading, resolution, true);
        }

        // A 0..100 C temperature transmitter with a linear 4..20 mA output and a 0.1 reject limit.
        static EventResult Transmitter(MeasErrorTypes displayErrorType)
        {
            var function = new InstrumentFunction(1);
            function.Input = new IOBlockTemperature(1, new Range(Unit.C, V(0, 2), V(100, 2)));
            function.Output = new IOBlockElectrical(2, new Range(Unit.mA, V(4, 3), V(20, 3)));
            function.Relationship = new StandardTransferFunction(TrFunTypes.Linear);
            function.ErrCalculation.DisplayErrorType = displayErrorType;
            var procedure = new CalnProcedureXmtr(function, 1, "xmtr", ScalabilityModes.Fixed);
            // The limits are built from the function's error calculation and both blocks. With a
            // constant reject limit of 0.1 and a relative one of zero, an absolute error beyond
            // 0.1 mA fails a point.
            procedure.ErrLimits = new MaximumErrorLimits(null, function.ErrCalculation, function.Input, function.Output);
            procedure.ErrLimits.RejectIfConstant = V(0.1, 2);
            procedure.ErrLimits.RejectIfRelative = V(0, 2);
            return new EventResult(procedure);
        }

        static ResultPointXmtr AddPoint(CalnRepeatResult repeat, double input, double output)
        {
            // Add returns a point of the kind the procedure needs, so the cast holds for a
            // transmitter, and the new point counts toward the repeat's Passed.
            var point = (ResultPointXmtr)repeat.ResultPoints.Add();
            point.InputVar.Value = V(input, 2);
            point.OutputVar.Value = V(output, 3);
            return point;
        }

        [Fact]
        public void TransmitterPointErrorLimitAndUncertainty()
        {
            EventResult absolute = Transmitter(MeasErrorTypes.Absolute);
            CalnRepeatResult repeat = absolute.CreateRepeatResult();
            // At 50 C the linear output should be 4 + 16 × 0.5 = 12 mA, so 12.05 mA gives an error
            // of 0.05 mA, inside the 0.1 mA limit.
            ResultPointXmtr point = AddPoint(repeat, 50, 12.05);
            Assert.Equal(0.05, (double)point.DispError, 6);
            Assert.True(point.Passed);
            Assert.True(repeat.Passed);
            // At 100 C the nominal output is 20 mA, so 20.2 mA is 0.2 mA off, and this single
            // point makes the whole repeat fail.
            AddPoint(repeat, 100, 20.2);
            Assert.False(repeat.Passed);

            EventResult percent = Transmitter(MeasErrorTypes.PercentOfSpan);
            // In percent of span the same reading gives 0.05 / 16 × 100 = 0.3125, which is
            // expected as 0.31, so the display error is rounded.
            ResultPointXmtr percentPoint = AddPoint(percent.CreateRepeatResult(), 50, 12.05);
            Assert.Equal(0.31, (double)percentPoint.DispError, 6); // 0.05 mA of a 16 mA span

            // Calibrator uncertainties (expanded, k = 2): 0.2 C on the input, 0.008 mA on the
            // output; the input part reaches the output through the slope 0.16 mA/C.
            point.InputVar.ModuleUncertainty = new List<Value> { V(0.2, 2) };
            point.OutputVar.ModuleUncertainty = new List<Value> { V(0.008, 3) };
            Value uncertainty = absolute.InstruFunction.ErrCalculation.ExpandedUncertainty(
                point.InputVar, point.OutputVar, null, null, new Value(double.NaN, true));
            // Halving each expanded value for k = 2 gives standard parts of 0.1 C × 0.16 = 0.016
            // mA and 0.004 mA. Their root sum square is about 0.01649 mA, and doubling gives about
            // 0.0330 mA.
            Assert.Equal(2 * Math.Sqrt(0.016 * 0.016 + 0.004 * 0.004), uncertainty.RawReading, 6);
        }

        // A 0..10 bar pressure switch that sets at 5.00 bar and resets at 4.50 bar.
        static EventResult Switch(int testRepeatCount)
        {
            var function = new InstrumentFunction(2);
            function.Input = new IOBlockPressure(1, new Range(Unit.bar, V(0, 2), V(10, 2)));
            var state = new IOBlockState(2);
            state.SetPoint = V(5, 2);
            state.ReSetPoint = V(4.5, 2);
            function.Output = state;
            var procedure = new CalnProcedureSwitch(function, 1, "switch");
            procedure.ErrDirecnSet = CalnProcedureSwitch.ErrorDirections.POSITIVE_AND_NEGATIVE;
            procedure.ErrDirecnReset = CalnProcedureSwitch.ErrorDirections.POSITIVE_AND_NEGATIVE;
            // TestRepeatCount sets how many points a switch repeat is created with; SwitchRepeat
            // fills them by index.
            procedure.TestRepeatCount = testRepeatCount;
            procedure.PrescanPntDelay = new TimeInterval(0, Units.MIN, DateTime.MinValue);
            procedure.TravelTime = new TimeInterval(0, Units.MIN, DateTime.MinValue);
            procedure.FinalRampDelay = new TimeInterval(0, Units.MIN, DateTime.MinValue);
            // Both limit blocks are the pressure input, and the tests below fit a 0.1 bar limit: a
            // 0.06 bar deviation passes and 0.15 bar fails.
            procedure.ErrLimits = new MaximumErrorLimits(null, function.ErrCalculation, function.Input, function.Input);
            procedure.ErrLimits.RejectIfConstant = V(0.1, 2);
            procedure.ErrLimits.RejectIfRelative = V(0, 2);
            return new EventResult(procedure);
        }

        static CalnRepeatResult SwitchRepeat(EventResult eventResult, double[] sets, double[] resets)
        {
            // Created with these arguments, the repeat already holds a switch point list sized to
            // the procedure's TestRepeatCount, so points are filled by index rather than added.
            CalnRepeatResult repeat = eventResult.CreateRepeatResult(true, RepeatTypes.Linearity, false);
            for (int i = 0; i < sets.Length; i++)
            {
                var point = ((ResultPointsListSwitch)repeat.ResultPoints)[i];
                point.SetPoint.Value = V(sets[i], 2);
                point.ResetPoint.Value = V(resets[i], 2);
            }
            return repeat;
        }

        [Fact]
        public void SwitchResultListStatisticsAndLimits()
        {
            EventResult eventResult = Switch(3);
            CalnRepeatResult repeat = SwitchRepeat(eventResult, new[] { 5.02, 5.06, 4.98 }, new[] { 4.45, 4.50, 4.52 });
            var list = Assert.IsType<ResultPointsListSwitch>(repeat.ResultPoints);

            // Set deviations from the 5.00 bar set point are +0.02, +0.06 and −0.02, so the
            // largest is 0.06 and the largest negative is −0.02. The average set point is 15.06 /
            // 3 = 5.02.
            Assert.Equal(5.02, list.AvgSetPoint.RawReading, 9);
            Assert.Equal(5.06, list.MaxSetPoint.RawReading, 9);
            Assert.Equal(4.45, list.MinResetPoint.RawReading, 9);
            Assert.Equal(0.06, list.MaxSetDeviation.RawReading, 9);
            // Reset deviations from 4.50 are −0.05, 0 and +0.02; the maximum keeps its sign,
            // giving −0.05, and the largest positive is +0.02.
            Assert.Equal(-0.05, list.MaxResetDeviation.RawReading, 9);
            Assert.Equal(-0.02, list.MaxNegativeSetDeviation.RawReading, 9);
            Assert.Equal(0.02, list.MaxPositiveResetDeviation.RawReading, 9);
            // The dead band of each repetition is 5.02 − 4.45 = 0.57, 5.06 − 4.50 = 0.56 and 4.98
            // − 4.52 = 0.46, averaging 1.59 / 3 = 0.53.
            Assert.Equal(0.46, list.MinDeadBand.RawReading, 9);
            Assert.Equal(0.57, list.MaxDeadBand.RawReading, 9);
            Assert.Equal(0.53, list.AvgDeadBand.RawReading, 9);
            // Set points differ from their mean by 0, +0.04 and −0.04. Dividing by n − 1 = 2 gives
            // √(0.0032 / 2) = 0.04, and the deviation of the average divides that by √3.
            Assert.Equal(0.04, list.AbsoluteStdSetDeviation.RawReading, 9);
            Assert.Equal(0.04, list.SetPointErrorStdDeviation.RawReading, 9);
            Assert.Equal(0.04 / Math.Sqrt(3), list.AbsoluteStdSetDeviationOfAverage.RawReading, 9);
            Assert.False(list.IncompleteCalibration(false, RepeatTypes.Linearity));
            // The largest set deviation, 0.06 bar, lies inside the 0.1 bar limit.
            Assert.True(repeat.Passed);

            // The average of a phase pools the repeats and keeps one more decimal.
            ResultPointSwitch average = (ResultPointSwitch)eventResult.AverageResultList[0].ResultPoints.FirstPoint;
            Assert.Equal(5.02, average.SetPoint.Value.RawReading, 9);
            Assert.Equal(3, average.SetPoint.Value.Resolution);
            Assert.Equal(0.04, average.AbsoluteSetStandardDeviation.RawReading, 9);

            // One set point 0.15 bar high fails the 0.1 bar limit; a missing repetition is incomplete.
            CalnRepeatResult failing = SwitchRepeat(Switch(4), new[] { 5.15, 5.0, 5.0 }, new[] { 4.5, 4.5, 4.5 });
            Assert.False(failing.Passed);
            ((ResultPointsListSwitch)failing.ResultPoints)[3].SetPoint.ReadingStatus = ReadingStatuses.SkippedValue;
            ((ResultPointsListSwitch)failing.ResultPoints)[3].ResetPoint.ReadingStatus = ReadingStatuses.SkippedValue;
            // With the fourth repetition marked skipped, the list holds fewer readings than the
            // procedure asks for and reports itself incomplete.
            Assert.True(failing.ResultPoints.IncompleteCalibration(true, RepeatTypes.Linearity));
        }

        // A 0..1000 g scale: 0.5 g allowed up to 500 g, 1.0 g above.
        static EventResult Scale()
        {
            var gram = new MeasUnit(-15, -200, "g", 1.0, 0.0, -200);
            var function = new InstrumentFunction(4);
            function.Input = new IOBlockMass(1, new Range(gram, V(0, 1), V(1000, 1)));
            function.Output = new IOBlockMass(2, new Range(gram, V(0, 1), V(1000, 1)));
            function.Relationship = new StandardTransferFunction(TrFunTypes.Linear);
            function.ScaleInstrument = new ScaleInstrument();
            var procedure = new CalnProcedureScale(function, 1, "scale", ScalabilityModes.Fixed);
            procedure.ScaleErrorLimits = new ScaleErrorLimits(null, function.ErrCalculation);
            procedure.ScaleErrorLimits.RejectIfScaleError1 = V(0.5, 1);
            procedure.ScaleErrorLimits.RejectIfScaleError2 = V(1.0, 1);
            procedure.ScaleErrorRange2 = 500;
            return new EventResult(procedure);
        }

        [Fact]
        public void ScalePointsCheckedAgainstTheLimitOfTheirRange()
        {
            CalnRepeatResult repeat = Scale().CreateRepeatResult();
            // Local helper that adds a scale point to the shared repeat, so every point it makes
            // also counts in repeat.Passed.
            ResultPointScale Point(double load, double indication)
            {
                var point = (ResultPointScale)repeat.ResultPoints.Add();
                point.InputVar.Value = V(load, 1);
                point.OutputVar.Value = V(indication, 1);
                return point;
            }

            ResultPointScale low = Point(200, 200.4);
            ResultPointScale high = Point(1000, 1000.8);
            // At 200 g the indication 200.4 is 0.4 g off, inside the 0.5 g limit of the lower
            // range.
            Assert.Equal(0.4, (double)low.DispError, 6);
            Assert.True(low.Passed);
            Assert.True(high.Passed); // 0.8 g is outside the 0.5 g limit but inside the 1.0 g one
            Assert.True(repeat.Passed);

            // 300 g lies in the lower range, so 0.7 g fails there although it would pass the upper
            // 1.0 g limit; one failed point fails the repeat.
            ResultPointScale tooHigh = Point(300, 300.7);
            Assert.False(tooHigh.Passed);
            Assert.False(repeat.Passed);
        }

        [Fact]
        public void ScaleProcedureWithoutErrorLimitsWrittenToXmlAndReadBack()
        {
            // A scale procedure has no MaximumErrorLimits, so none is written; reading it back
            // must still give the procedure.
            var list = new CalnProcsList();
            list.Add(Scale().CalnProcedure);

            // GetXml and CreateNewFromXml form a round trip for the whole procedure list.
            CalnProcsList read = CalnProcsList.CreateNewFromXml(list.GetXml());

            var procedure = Assert.IsType<CalnProcedureScale>(Assert.Single(read));
            // Missing limits come back as null rather than empty, and the scale-specific range
            // boundary survives.
            Assert.Null(procedure.ErrLimits);
            Assert.Equal(500, procedure.ScaleErrorRange2);
        }

        [Fact]
        public void CalibrationPointsListReadBackFromItsXml()
        {
            // Three points with the STANDARDIZED flag; reading back must keep both the count and
            // the flag.
            var points = new CalnPointsList(new double[] { 0, 50, 100 }, CalPointsStd.STANDARDIZED);

            CalnPointsList read = CalnPointsList.CreateNewFromXML(points.GetXml());

            Assert.Equal(3, read.Count);
            Assert.Equal(CalPointsStd.STANDARDIZED, read.Standardization);
        }

        [Fact]
        public void NoneIntervalReadBackFromXmlKeepsItsLengthInItsUnit()
        {
            var list = new CalnProcsList();
            CalnProcedure procedure = Scale().CalnProcedure;
            // The interval is given as 12 in unit MONTH. After reading back, the unit and the
            // displayed 12 must remain, while CalibrationInterval reports days, 366 for this start
            // date.
            procedure.CalnIntrvl = new CalnIntrvlNone(new DateTime(2024, 1, 31), 12, (int)Units.MONTH);
            list.Add(procedure);

            CalnIntrvl read = ((CalnProcedure)Assert.Single(CalnProcsList.CreateNewFromXml(list.GetXml()))).CalnIntrvl;

            Assert.IsType<CalnIntrvlNone>(read);
            Assert.Equal(Units.MONTH, read.IntervalUnit);
            Assert.Equal(12, read.DispValue);
            Assert.Equal(366, read.CalibrationInterval);
        }

        [Fact]
        public void FixedCalibrationIntervalSetInDays()
        {
            var lastCalibration = new DateTime(2024, 1, 31);
            var interval = new CalnIntrvlFixed(lastCalibration, 30, Units.DAY);

            // Setting CalibrationInterval in days replaces the 30 given to the constructor, and
            // DueDate follows as the last calibration plus 60 days.
            interval.CalibrationInterval = 60;

            Assert.Equal(60, interval.CalibrationInterval);
            Assert.Equal(lastCalibration.AddDays(60), interval.DueDate);
        }

        [Fact]
        public void SwitchResultWrittenToXmlAndReadBack()
        {
            EventResult eventResult = Switch(2);
            // The created repeat is not kept here: it lives inside eventResult, which is what the
            // list writes.
            SwitchRepeat(eventResult, new[] { 5.02, 5.06 }, new[] { 4.45, 4.5 });
            var list = new EventResultsList();
            list.Add(eventResult);

            EventResultsList read = EventResultsList.CreateNewFromXml(list.GetXml());

            var points = Assert.IsType<ResultPointsListSwitch>(read[0].Repeats[0].ResultPoints);
            Assert.Equal(2, points.Count);
            Assert.Equal(5.06, points[1].SetPoint.Value.RawReading, 9);
            Assert.Equal(4.45, points[0].ResetPoint.Value.RawReading, 9);
            Assert.Equal(2, ((CalnProcedureSwitch)read[0].CalnProcedure).TestRepeatCount);

            // The repeat list on its own writes its version and one element per repeat.
            XElement repeats = XDocument.Parse(eventResult.Repeats.GetXml()).Root;
            Assert.Equal("CalnRepeatResultList", repeats.Name.LocalName);
            Assert.Equal("1.6", (string)repeats.Attribute("BxDataVersion"));
            // Switch(2) made a single repeat, so exactly one CalnRepeatResult element is written.
            Assert.Single(repeats.Elements("CalnRepeatResult"));
        }

        [Fact]
        public void ThermocoupleAndRtdConvertBothWays()
        {
            var rtd = new SensorRTD((int)Sensors.RTD_PT100_385);
            // ElOutValue maps a temperature to the sensor's electrical output and TempValue maps
            // it back, so each sensor is checked both ways, with a looser 0.05 tolerance for the
            // thermocouple.
            Assert.Equal(138.5055, rtd.ElOutValue(100.0), 0.001);
            Assert.Equal(100.0, rtd.TempValue(138.5055, 50.0, 0.0001), 0.01);

            var typeK = new SensorTC((int)Sensors.TC_K);
            Assert.Equal(4.096, typeK.ElOutValue(100.0), 0.001);
            Assert.Equal(100.0, typeK.TempValue(4.096, 50.0, 0.0001), 0.05);

            // Types without a table report that they are not supported.
            Assert.Throws<ValtaRa.Exceptions.EDorvelin>(() => new SensorTC((int)Sensors.TC_G).ElOutValue(100.0));
            Assert.Throws<ValtaRa.Exceptions.EDorvelin>(() => new SensorRTD((int)Sensors.RTD_CU100_426).ElOutValue(100.0));
        }

        /// <summary>
        /// Writes a function whose temperature input carries the given range and sensor through
        /// InstruFunsList XML, then returns the first function read back, so callers see only what
        /// survives serialization.
        /// </summary>
        static InstrumentFunction ReadBackTemperatureFunction(Range range, MeasSensor sensor)
        {
            var function = new InstrumentFunction(1);
            function.Input = new IOBlockTemperature(1, range);
            ((IOBlockTemperature)function.Input).TempSensor = sensor;
            function.Output = new IOBlockElectrical(2, new Range(Unit.mA, V(4, 3), V(20, 3)));
            var list = new InstruFunsList();
            list.Add(function);
            return InstruFunsList.CreateNewFromXML(list.GetXml())[0];
        }

        [Fact]
        public void TemperatureBlockWithoutRangeWrittenToXmlAndReadBack()
        {
            // A null range is written and read back as null, while the sensor keeps its RTD type
            // and the output keeps its 4..20 mA range.
            InstrumentFunction read = ReadBackTemperatureFunction(null, new SensorRTD((int)Sensors.RTD_PT100_385));

            Assert.Null(read.Input.Range);
            Assert.IsType<SensorRTD>(((IOBlockTemperature)read.Input).TempSensor);
            Assert.Equal(20.0, read.Output.Range.High.RawReading);
        }

        [Fact]
        public void TemperatureSensorsReadFromXmlGiveTheirOutput()
        {
            var range = new Range(Unit.C, V(0, 2), V(400, 2));
            MeasSensor rtd = ((IOBlockTemperature)ReadBackTemperatureFunction(range, new SensorRTD((int)Sensors.RTD_PT100_385)).Input).TempSensor;
            MeasSensor typeK = ((IOBlockTemperature)ReadBackTemperatureFunction(range, new SensorTC((int)Sensors.TC_K)).Input).TempSensor;

            // Sensors read back from XML give the same outputs at 100 C as sensors built directly.
            Assert.Equal(138.5055, rtd.ElOutValue(100.0), 0.001);
            Assert.Equal(4.096, typeK.ElOutValue(100.0), 0.001);
        }

        [Fact]
        public void RtdSpecForAnySensorTypeMatchesAThermocoupleReading()
        {
            var spec = new TemperatureModuleSpecs(new UncertaintySpecs(), new SensorRTD((int)Sensors.UNDEFINED), WireCounts.UNDEFINED);
            spec.Range = new Range(Unit.C, V(-200, 2), V(800, 2));
            spec.DataIOMethod = IOMethods.MEASURED;
            var specs = new ModuleSpecsList();
            specs.Add(spec);
            var reading = new IOBlockTemperature(1, new Range(Unit.C, V(0, 2), V(400, 2)));
            reading.DataIOMethod = IOMethods.MEASURED;
            reading.TempSensor = new SensorTC((int)Sensors.TC_K);

            // An RTD spec of UNDEFINED type is returned for a type K thermocouple reading at 100
            // C, so an undefined sensor type does not rule out a thermocouple.
            Assert.Same(spec, specs.GetSpecs(new QuantityValue(Unit.C, V(100, 2)), reading, DateTime.Today, DateTime.Today));
        }

        [Fact]
        public void ControlledAndMeasuredReadingWithoutSensorTakesTheSpecWithoutSensor()
        {
            var sensorSpec = new TemperatureModuleSpecs(new UncertaintySpecs(), new SensorTC((int)Sensors.TC_K), WireCounts.UNDEFINED);
            sensorSpec.Range = new Range(Unit.C, V(-200, 2), V(800, 2));
            sensorSpec.DataIOMethod = IOMethods.MEASURED;
            var blockSpec = new TemperatureModuleSpecs(new UncertaintySpecs(), null, WireCounts.UNDEFINED);
            blockSpec.Range = new Range(Unit.C, V(-200, 2), V(800, 2));
            // This spec has no sensor and is for CONTROLLED_AND_MEASD readings; the sensor spec
            // comes first in the list but is MEASURED only.
            blockSpec.DataIOMethod = IOMethods.CONTROLLED_AND_MEASD;
            var specs = new ModuleSpecsList();
            specs.Add(sensorSpec);
            specs.Add(blockSpec);
            var reading = new IOBlockTemperature(1, new Range(Unit.C, V(0, 2), V(400, 2)));
            reading.DataIOMethod = IOMethods.CONTROLLED_AND_MEASD;

            // A controlled-and-measured reading with no sensor gets the spec without a sensor, not
            // the first one listed.
            Assert.Same(blockSpec, specs.GetSpecs(new QuantityValue(Unit.C, V(100, 2)), reading, DateTime.Today, DateTime.Today));
        }

        [Fact]
        public void ThermocoupleReadingWithoutJunctionDetailTakesTheSpecThatNamesNone()
        {
            // A K thermocouple read without a reference junction, then with an external junction
            // whose sensor is not given.
            var reading = new IOBlockTemperature(1, new Range(Unit.C, V(0, 2), V(400, 2)));
            reading.DataIOMethod = IOMethods.MEASURED;
            var sensor = new SensorTC((int)Sensors.TC_K);
            reading.TempSensor = sensor;
            // Builds a measured type K spec over −200..800 C whose sensor has the given reference
            // junction.
            Func<RefJunction, TemperatureModuleSpecs> spec = rj =>
            {
                var s = new TemperatureModuleSpecs(new UncertaintySpecs(), new SensorTC((int)Sensors.TC_K) { RJ = rj }, WireCounts.UNDEFINED);
                s.Range = new Range(Unit.C, V(-200, 2), V(800, 2));
                s.DataIOMethod = IOMethods.MEASURED;
                return s;
            };
            TemperatureModuleSpecs manualSpec = spec(new ManualRJ()), plainSpec = spec(null);
            var specs = new ModuleSpecsList();
            specs.Add(manualSpec);
            specs.Add(plainSpec);
            // The reading's sensor has no reference junction, so the spec with a ManualRJ is
            // passed over for the one with none.
            Assert.Same(plainSpec, specs.GetSpecs(new QuantityValue(Unit.C, V(100, 2)), reading, DateTime.Today, DateTime.Today));

            // This changes the reading as well, since it holds this same sensor object.
            sensor.RJ = new ExternalRJ();
            TemperatureModuleSpecs pt100Spec = spec(new ExternalRJ { Sensor = new SensorRTD((int)Sensors.RTD_PT100_385) });
            TemperatureModuleSpecs externalSpec = spec(new ExternalRJ());
            specs = new ModuleSpecsList();
            specs.Add(pt100Spec);
            specs.Add(externalSpec);
            // An external junction without a sensor matches the spec whose external junction also
            // names no sensor, not the one naming an RTD.
            Assert.Same(externalSpec, specs.GetSpecs(new QuantityValue(Unit.C, V(100, 2)), reading, DateTime.Today, DateTime.Today));
        }

        [Fact]
        public void NickelIronRtdGivesItsResistanceRatio()
        {
            // NiFe 527: R(100 C) / R0 = 1.527; R0 = 908.4 ohm.
            var nife = new SensorRTD((int)Sensors.RTD_NIFE1000_527);
            Assert.Equal(908.4 * 1.5271, nife.ElOutValue(100.0), 0.1);
            Assert.Equal(908.4, nife.ElOutValue(0.0), 0.001);
        }

        [Fact]
        public void SensorTransferFunctionInvertsToTheTemperature()
        {
            var function = new TrSensor((int)SensorFamilies.RTD, (int)Sensors.RTD_PT100_385,
                new Range(Unit.C, V(-200, 2), V(600, 2)), TempScales.ITS90);
            // Creation is finished before F and G are used. F maps a temperature to the sensor
            // output and G maps it back, checked inside the range and near both ends.
            function.EndOfCreation();
            foreach (double t in new[] { -195.0, 0.0, 300.0, 595.0 })
                Assert.Equal(t, function.G(function.F(t)), 0.01);
        }

        [Fact]
        public void ToEvenRoundingKeepsNegativeEvenHalves()
        {
            // Halves round to the even neighbour: −1.5 goes to −2, and −2.5 stays at −2 rather
            // than −3.
            Assert.Equal(-2.0, Value.BRound(-1.5, 1, false));
            Assert.Equal(-2.0, Value.BRound(-2.5, 1, false));
        }

        [Fact]
        public void PrivoTiaSwitchProcedureConvertsToPlainProcedure()
        {
            var function = new InstrumentFunction(3);
            var extended = new BxCalnProcedureSwitch(function, 7, "ext");
            extended.TestRepeatCount = 3;
            extended.ResetErrMult = 2.0;
            extended.ErrDirecnSet = CalnProcedureSwitch.ErrorDirections.POSITIVE;
            extended.WorkTimeNeeded = 1.5;

            // Conversion gives an object of exactly CalnProcedureSwitch, with the DbCode passed in
            // rather than the 7 of the source and with the switch settings checked below copied
            // over.
            CalnProcedureSwitch plain = extended.ConvertAsCalnProcedureSwitch(function, 8, "plain");

            Assert.Equal(typeof(CalnProcedureSwitch), plain.GetType());
            Assert.Equal(8, plain.DbCode);
            Assert.Equal(3, plain.TestRepeatCount);
            Assert.Equal(2.0, plain.ResetErrMult);
            Assert.Equal(CalnProcedureSwitch.ErrorDirections.POSITIVE, plain.ErrDirecnSet);
        }
    }
}
