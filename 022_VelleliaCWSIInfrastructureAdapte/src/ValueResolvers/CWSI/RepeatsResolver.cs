/*
 * Turns a DordaLixInterface.Result into a list of client Repeat entities, one for each non-null
 * repeat of the result. Resolve checks the source, then GetResultRepeats copies each repeat's
 * readings and metadata and asks GetCalibrationPoints for its points. That method picks a
 * transmitter, switch, check-list or weighing path by point type and fills the input and output
 * sides through the matching GetResultPointValue method. Values, timestamps, calibrators and
 * references are converted by the mapping engine of the current context, so those maps must exist
 * in its configuration. The instrument type then sets the repeat type and whether RTD wire counts
 * are copied onto every point.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Remoting.Messaging;
using AutoMapper;
using Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.Adapters;
using Vellelia.CWSI.Infrastructure.Logging;

namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.ValueResolvers.CWSI
{
    /// <summary>
    /// Converts an object graph of DordaLixInterface.Result to number of Vellelia.CWSI.Domain.ClientApi.Entities.Repeat.
    /// </summary>
    internal class RepeatsResolver : IValueResolver
    {
        #region Implementatio of IValueResolver

        /// <summary>
        /// Returns a resolution result for the specified source argument.
        /// </summary>
        /// <param name="source">The resolution result source to resolve from.</param>
        /// <returns>The resolved result.</returns>
        public ResolutionResult Resolve(ResolutionResult source)
        {
            // A null source gives a null repeat collection rather than an empty one.
            if (source.Value == null)
                return source.New(null, typeof(IEnumerable<Domain.ClientApi.Entities.Repeat>));

            // A source that is not a Result aborts the mapping instead of producing an empty list.
            if (!(source.Value is DordaLixInterface.Result))
                throw new AutoMapperMappingException(
                    $"Value supplied is of type {source.Value.GetType()} but expected {(typeof(DordaLixInterface.Result))}.\n" +
                    $"Change the value resolver source type, or redirect the source value supplied to the value resolver using FromMember.");

            #endregion

            var sourceResult = (DordaLixInterface.Result) source.Value;
            // The engine of the running mapping is reused so that nested conversions follow the
            // same registered profiles as the outer map.
            var mappingEngine = source.Context.Engine;

            var repeats = GetResultRepeats(sourceResult, mappingEngine);
            // The value is reported as an enumerable of Repeat, the same type used in the null
            // case, although a List is built.
            return source.New(repeats, typeof(IEnumerable<Domain.ClientApi.Entities.Repeat>));
        }

        /// <summary>
        /// Builds repeats in source order. Null repeats are skipped, so the output can be shorter
        /// than sourceResult.Repeats. Each repeat also reads the parent result's Instrument to set
        /// its type and wire counts.
        /// </summary>
        private static IEnumerable<Domain.ClientApi.Entities.Repeat> GetResultRepeats(DordaLixInterface.Result sourceResult, IMappingEngine mappingEngine)
        {
            var repeatsResult = new List<Domain.ClientApi.Entities.Repeat>();

            foreach (var repeat in sourceResult.Repeats)
            {
                if (repeat == null)
                    continue;

                // Each environment or device value is kept twice: once mapped into a Value entity
                // and once as its raw Reading in the matching Obsolete field. The UTC offset is
                // stored as whole seconds because the cast to long? drops any fraction of
                // TotalSeconds; an offset of one and a half hours gives 5400.
                var resultRepeat = new Domain.ClientApi.Entities.Repeat
                {
                    Phase = (int?)repeat.Phase,
                    CalibrationDate = mappingEngine.Map<Domain.ClientApi.Entities.TimeStamp>(repeat.CalibrationDate),
                    Note = repeat.Note,
                    EnvironmentTemp = mappingEngine.Map<Domain.ClientApi.Entities.Value>(repeat.EnvironmentTemperature),
                    EnvironmentTemp2 = mappingEngine.Map<Domain.ClientApi.Entities.Value>(repeat.EnvironmentTemperature2),
                    EnvironmentPressure = mappingEngine.Map<Domain.ClientApi.Entities.Value>(repeat.EnvironmentPressure),
                    EnvironmentHumidity = mappingEngine.Map<Domain.ClientApi.Entities.Value>(repeat.EnvironmentHumidity),
                    DeviceTemp = mappingEngine.Map<Domain.ClientApi.Entities.Value>(repeat.DeviceTemperature),
                    InputModuleTemp = mappingEngine.Map<Domain.ClientApi.Entities.Value>(repeat.InputModuleTemperature),
                    OutputModuleTemp = mappingEngine.Map<Domain.ClientApi.Entities.Value>(repeat.OutputModuleTemperature),
                    InputRJTemp = mappingEngine.Map<Domain.ClientApi.Entities.Value>(repeat.InputRJTemperature),
                    OutputRJTemp = mappingEngine.Map<Domain.ClientApi.Entities.Value>(repeat.OutputRJTemperature),
                    TaskTime = repeat.TaskTime,
                    CalibrationTimeUTCOffset = (long?)repeat.CalibrationTimeUTCOffset.TotalSeconds,
                    CalibrationTimeIsDaylightSavingTime = repeat.CalibrationTimeIsDaylightSavingTime,

                    // Obsolete settings
                    ObsoleteEnvironmentTemp = repeat.EnvironmentTemperature.Reading,
                    ObsoleteEnvironmentTemp2 = repeat.EnvironmentTemperature2.Reading,
                    ObsoleteEnvironmentPressure = repeat.EnvironmentPressure.Reading,
                    ObsoleteEnvironmentHumidity = repeat.EnvironmentHumidity.Reading,
                    ObsoleteDeviceTemp = repeat.DeviceTemperature.Reading,
                    ObsoleteInputModuleTemp = repeat.InputModuleTemperature.Reading,
                    ObsoleteOutputModuleTemp = repeat.OutputModuleTemperature.Reading,
                    ObsoleteInputRJTemp = repeat.InputRJTemperature.Reading,
                    ObsoleteOutputRJTemp = repeat.OutputRJTemperature.Reading
                };

                // Up to two operator names and two IDs are appended, first before second. Null
                // ones are skipped, so a repeat that has only CalibratedBy2 set gets a one-element
                // name list.
                if (repeat.CalibratedBy != null)
                    resultRepeat.CalibratedBy.Add(repeat.CalibratedBy);

                if (repeat.CalibratedBy2 != null)
                    resultRepeat.CalibratedBy.Add(repeat.CalibratedBy2);

                if (repeat.CalibratedByID != null)
                    resultRepeat.CalibratedById.Add(repeat.CalibratedByID);

                if (repeat.CalibratedByID2 != null)
                    resultRepeat.CalibratedById.Add(repeat.CalibratedByID2);

                // Transmitter and switch instruments give repeat type 1, and a weighing instrument
                // takes the type from its first point. Any other instrument leaves RepeatType as
                // the new Repeat had it.
                if (sourceResult.Instrument is  DordaLixInterface.InstrumentXmtr || sourceResult.Instrument is DordaLixInterface.InstrumentSwitch)
                    resultRepeat.RepeatType = 1;
                else if (sourceResult.Instrument is DordaLixInterface.InstrumentWeighing)
                {
                    // If the repeat has no points, or its first point is not a weighing point,
                    // FirstOrDefault or the cast gives null and the type falls back to 1.
                    var firstResultPoint = repeat.Points.FirstOrDefault() as DordaLixInterface.ResultPointWeighing;
                    resultRepeat.RepeatType = firstResultPoint != null ? (int?) firstResultPoint.RepeatType : 1;
                }

                // Only check-list repeats carry a status; for other repeats Status is not set
                // here.
                var checkListRepeat = repeat as DordaLixInterface.CheckListRepeat;
                if (checkListRepeat != null)
                    resultRepeat.Status = (int?) checkListRepeat.Status;

                // Points must be added before the wire-count step below, which edits them in
                // place.
                resultRepeat.Points.AddRange(GetCalibrationPoints(repeat, mappingEngine));

                var xmtrInstrument = sourceResult.Instrument as DordaLixInterface.InstrumentXmtr;
                var switchInstrument = sourceResult.Instrument as DordaLixInterface.InstrumentSwitch;

                // Set wire count value to each point if it was found from calibration.
                if (xmtrInstrument != null)
                {
                    // A wire count is copied only when the block is an RTD block measured as an
                    // RTD transmitter and the count is positive; a count of 0 leaves the points
                    // unchanged. Input and output are checked separately, so each side can receive
                    // a different count.
                    if (xmtrInstrument.Input is DordaLixInterface.IOBlockTemperatureRTD && xmtrInstrument.Input.IOMethod == DordaLixInterface.IOMethods.RTDTransmitter)
                    {
                        var wireCount = ((DordaLixInterface.IOBlockTemperatureRTD) xmtrInstrument.Input).WireCount;
                        if (wireCount > 0)
                            resultRepeat.Points.Each(p => p.Point.Input.WireCount = wireCount);
                    }
                    if (xmtrInstrument.Output is DordaLixInterface.IOBlockTemperatureRTD && xmtrInstrument.Output.IOMethod == DordaLixInterface.IOMethods.RTDTransmitter)
                    {
                        var wireCount = ((DordaLixInterface.IOBlockTemperatureRTD) xmtrInstrument.Output).WireCount;
                        if (wireCount > 0)
                            resultRepeat.Points.Each(p => p.Point.Output.WireCount = wireCount);
                    }
                }
                else if (switchInstrument != null && switchInstrument.Input is DordaLixInterface.IOBlockTemperatureRTD && switchInstrument.Input.IOMethod == DordaLixInterface.IOMethods.RTDTransmitter)
                {
                    // For a switch only the input block is checked, and its count is written to
                    // both sides of every point, so a 3-wire input gives 3 on input and on output.
                    var wireCount = ((DordaLixInterface.IOBlockTemperatureRTD) switchInstrument.Input).WireCount;
                    if (wireCount > 0)
                        resultRepeat.Points.Each(p => p.Point.Input.WireCount = p.Point.Output.WireCount = wireCount);
                }

                // User-defined fields are mapped as a list and appended to the repeat's free
                // fields.
                resultRepeat.FreeField.AddRange(mappingEngine.Map<List<Domain.ClientApi.Entities.FreeField>>(repeat.UserDefinedFields));

                repeatsResult.Add(resultRepeat);
            }

            return repeatsResult;
        }

        /// <summary>
        /// Returns one ResultPointBase for each non-null source point, in order, each carrying the
        /// point's Remark. The first matching type sets the shape: transmitter, switch and weighing
        /// points get a ResultPoint with input and output sides, check-list points get only a
        /// CheckListGroup, and a point of none of these types keeps just its Remark.
        /// </summary>
        private static IEnumerable<Domain.ClientApi.Entities.ResultPointBase> GetCalibrationPoints(DordaLixInterface.Repeat sourceRepeat, IMappingEngine mappingEngine)
        {
            var resultPoints = new List<Domain.ClientApi.Entities.ResultPointBase>();

            foreach (var point in sourceRepeat.Points)
            {
                // Null points are dropped, so output positions may not line up with source
                // positions.
                if (point == null)
                    continue;

                var resultPointBase = new Domain.ClientApi.Entities.ResultPointBase();
                resultPointBase.Remark = point.Remark;

                var xmtrPoint = point as DordaLixInterface.ResultPointXmtr;
                var switchPoint = point as DordaLixInterface.ResultPointSwitch;
                var checkListPoint = point as DordaLixInterface.ResultPointCheckList;
                var weighingPoint = point as DordaLixInterface.ResultPointWeighing;

                if (xmtrPoint != null)
                {
                    var resultPoint = new Domain.ClientApi.Entities.ResultPoint();
                    resultPoint.Input = GetResultPointValueXmtr(true, xmtrPoint, mappingEngine);
                    resultPoint.Output = GetResultPointValueXmtr(false, xmtrPoint, mappingEngine);
                    resultPointBase.Point = resultPoint;

                }
                else if (switchPoint != null)
                {
                    var resultPoint = new Domain.ClientApi.Entities.ResultPoint();
                    resultPoint.Input = GetResultPointValueSwitch(true, switchPoint, mappingEngine);
                    resultPoint.Output = GetResultPointValueSwitch(false, switchPoint, mappingEngine);
                    resultPointBase.Point = resultPoint;
                }
                else if (checkListPoint != null)
                {
                    // Check-list points leave Point null, which also skips the specification
                    // clearing below.
                    resultPointBase.CheckListGroup = mappingEngine.Map<Domain.ClientApi.Entities.ResultPointCheckListGroup>(checkListPoint);
                }
                else if (weighingPoint != null)
                {
                    var resultPoint = new Domain.ClientApi.Entities.ResultPoint();
                    resultPoint.Input = GetResultPointValueWeighing(true, weighingPoint, mappingEngine);
                    resultPoint.Output = GetResultPointValueWeighing(false, weighingPoint, mappingEngine);
                    resultPointBase.Point = resultPoint;

                    // Weighing points carry load data beyond the input and output values, and each
                    // load value is mapped by the engine.
                    resultPointBase.PointWeighing = new Domain.ClientApi.Entities.ResultPointWeighing
                    {
                        AdditionalWeight = mappingEngine.Map<Domain.ClientApi.Entities.Value>(weighingPoint.AdditionalWeight),
                        IsCentricPoint = weighingPoint.IsCentricPoint,
                        PointNumber = weighingPoint.PointNumber,
                        SubstitutionLoad = mappingEngine.Map<Domain.ClientApi.Entities.Value>(weighingPoint.SubstitutionLoad),
                        SubstitutionLoadUncertainty = mappingEngine.Map<Domain.ClientApi.Entities.Value>(weighingPoint.SubstitutionLoadUncertainty),
                        TareWeight = mappingEngine.Map<Domain.ClientApi.Entities.Value>(weighingPoint.TareWeight)
                    };
                }

                // The old function module specifications filled here are not needed, so they are cleared.
                if (resultPointBase.Point != null)
                {
                    // This runs after both sides are built, so it empties the specifications that
                    // the calibrator mapping in the value methods placed in each module; the
                    // modules themselves stay in the list.
                    resultPointBase.Point.Input.ObsoleteCalibrator.SelectMany(c => c.Modules).Each(m => m.Specifications.Clear());
                    resultPointBase.Point.Output.ObsoleteCalibrator.SelectMany(c => c.Modules).Each(m => m.Specifications.Clear());
                }

                resultPoints.Add(resultPointBase);
            }

            return resultPoints;
        }

        /// <summary>
        /// For weighing, the input side takes the input value, its status and the weights as
        /// references, and the output side takes the output value, its unstable flag and its
        /// status. Neither side sets ObsoletePointStatus or calibrator info, unlike the transmitter
        /// and switch paths.
        /// </summary>
        private static Domain.ClientApi.Entities.ResultPointValue GetResultPointValueWeighing(bool input,
            DordaLixInterface.ResultPointWeighing resultPointWeighing, IMappingEngine mappingEngine)
        {
            var pointValue = new Domain.ClientApi.Entities.ResultPointValue();
            if (input)
            {
                pointValue.Value = mappingEngine.Map<Domain.ClientApi.Entities.Value>(resultPointWeighing.InputValue);
                pointValue.ReadingStatus = (int?)resultPointWeighing.InputValueStatus;

                // A null mapping result adds nothing, leaving References as it was constructed.
                var referenceValues = mappingEngine.Map<List<Domain.ClientApi.Entities.ReferenceInfoCollectionItem>>(resultPointWeighing.Weights);
                if (referenceValues != null)
                {
                    pointValue.References.AddRange(referenceValues);
                }
            }
            else
            {
                pointValue.Value = mappingEngine.Map<Domain.ClientApi.Entities.Value>(resultPointWeighing.OutputValue);
                // Only the output side records whether the weighing reading was unstable.
                pointValue.IsUnstable = resultPointWeighing.OutputValueIsUnstable;
                pointValue.ReadingStatus = (int?)resultPointWeighing.OutputValueStatus;
            }

            return pointValue;
        }

        /// <summary>
        /// The input side is built from the set value, flags and calibrator, and the output side
        /// from the reset ones.
        /// </summary>
        private static Domain.ClientApi.Entities.ResultPointValue GetResultPointValueSwitch(bool input,
            DordaLixInterface.ResultPointSwitch resultPointSwitch, IMappingEngine mappingEngine)
        {
            var pointValue = new Domain.ClientApi.Entities.ResultPointValue();

            // This is done according to what the calibration service sends. The implementation must not be changed unless backwards compatibility is ensured!
            if (input)
            {
                pointValue.Value = mappingEngine.Map<Domain.ClientApi.Entities.Value>(resultPointSwitch.SetValue);
                pointValue.IsUnstable = resultPointSwitch.SetValueIsUnstable;
                pointValue.ReadingStatus = (int?)resultPointSwitch.SetValueStatus;
                // The obsolete status comes only from the unstable flag, whatever ReadingStatus
                // holds: true gives PointMarkedUnstable and false gives Ok.
                pointValue.ObsoletePointStatus = resultPointSwitch.SetValueIsUnstable ? (int)Domain.ClientApi.Entities.Enums.SwitchPointStatus.PointMarkedUnstable : (int)Domain.ClientApi.Entities.Enums.SwitchPointStatus.Ok;

                // The same calibrator source is mapped twice, once to CalibratorInfo for the
                // obsolete list and once to reference items. Each result is added only when it is
                // not null.
                var calibratorInfo =
                    mappingEngine.Map<IEnumerable<Domain.ClientApi.Entities.CalibratorInfo>>(resultPointSwitch.SetCalibrator);
                if (calibratorInfo != null)
                {
                    pointValue.ObsoleteCalibrator.AddRange(calibratorInfo);
                }

                var references = mappingEngine.Map<IEnumerable<Domain.ClientApi.Entities.ReferenceInfoCollectionItem>>(resultPointSwitch.SetCalibrator);
                if (references != null)
                {
                    pointValue.References.AddRange(references);
                }
            }
            else
            {
                pointValue.Value = mappingEngine.Map<Domain.ClientApi.Entities.Value>(resultPointSwitch.ResetValue);
                pointValue.IsUnstable = resultPointSwitch.ResetValueIsUnstable;
                pointValue.ReadingStatus = (int?)resultPointSwitch.ResetValueStatus;
                pointValue.ObsoletePointStatus = resultPointSwitch.ResetValueIsUnstable ? (int)Domain.ClientApi.Entities.Enums.SwitchPointStatus.PointMarkedUnstable : (int)Domain.ClientApi.Entities.Enums.SwitchPointStatus.Ok;

                var calibratorInfo =
                    mappingEngine.Map<IEnumerable<Domain.ClientApi.Entities.CalibratorInfo>>(resultPointSwitch.ResetCalibrator);
                if (calibratorInfo != null)
                {
                    pointValue.ObsoleteCalibrator.AddRange(calibratorInfo);
                }

                var references = mappingEngine.Map<IEnumerable<Domain.ClientApi.Entities.ReferenceInfoCollectionItem>>(resultPointSwitch.ResetCalibrator);
                if (references != null)
                {
                    pointValue.References.AddRange(references);
                }
            }

            return pointValue;
        }

        /// <summary>
        /// Follows the switch pattern but reads the input and output values and calibrators, and
        /// takes the obsolete status from the PointStatus enum rather than SwitchPointStatus.
        /// </summary>
        private static Domain.ClientApi.Entities.ResultPointValue GetResultPointValueXmtr(bool input,
            DordaLixInterface.ResultPointXmtr resultPointXmtr, IMappingEngine mappingEngine)
        {
            var pointValue = new Domain.ClientApi.Entities.ResultPointValue();

            // This is done according to what the calibration service sends. The implementation must not be changed unless backwards compatibility is ensured!
            if (input)
            {
                pointValue.Value = mappingEngine.Map<Domain.ClientApi.Entities.Value>(resultPointXmtr.InputValue);
                pointValue.IsUnstable = resultPointXmtr.InputValueIsUnstable;
                pointValue.ReadingStatus = (int?)resultPointXmtr.InputValueStatus;
                pointValue.ObsoletePointStatus = resultPointXmtr.InputValueIsUnstable ? (int)Domain.ClientApi.Entities.Enums.PointStatus.PointMarkedUnstable : (int)Domain.ClientApi.Entities.Enums.PointStatus.Ok;

                var calibratorInfo = mappingEngine.Map<IEnumerable<Domain.ClientApi.Entities.CalibratorInfo>>(resultPointXmtr.InputCalibrator);
                if (calibratorInfo != null)
                {
                    pointValue.ObsoleteCalibrator.AddRange(calibratorInfo);
                }

                var references = mappingEngine.Map<IEnumerable<Domain.ClientApi.Entities.ReferenceInfoCollectionItem>>(resultPointXmtr.InputCalibrator);
                if (references != null)
                {
                    pointValue.References.AddRange(references);
                }
            }
            else
            {
                pointValue.Value = mappingEngine.Map<Domain.ClientApi.Entities.Value>(resultPointXmtr.OutputValue);
                pointValue.IsUnstable = resultPointXmtr.OutputValueIsUnstable;
                pointValue.ReadingStatus = (int?)resultPointXmtr.OutputValueStatus;
                // As on the input side, only the output unstable flag decides between
                // PointMarkedUnstable and Ok.
                pointValue.ObsoletePointStatus = resultPointXmtr.OutputValueIsUnstable ? (int)Domain.ClientApi.Entities.Enums.PointStatus.PointMarkedUnstable : (int)Domain.ClientApi.Entities.Enums.PointStatus.Ok;

                var calibratorInfo = mappingEngine.Map<IEnumerable<Domain.ClientApi.Entities.CalibratorInfo>>(resultPointXmtr.OutputCalibrator);
                if (calibratorInfo != null)
                {
                    pointValue.ObsoleteCalibrator.AddRange(calibratorInfo);
                }

                var references = mappingEngine.Map<IEnumerable<Domain.ClientApi.Entities.ReferenceInfoCollectionItem>>(resultPointXmtr.OutputCalibrator);
                if (references != null)
                {
                    pointValue.References.AddRange(references);
                }
            }

            return pointValue;
        }

        /// <summary>
        /// Initializes an instance of <see cref="RepeatsResolver"/>.
        /// </summary>
        public RepeatsResolver()
        {

        }
    }
}
