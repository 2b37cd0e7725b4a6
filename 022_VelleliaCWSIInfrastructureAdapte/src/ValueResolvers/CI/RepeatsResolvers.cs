/*
 * Converts a client API Result into the list of DordaLixInterface Repeat objects that AutoMapper
 * assigns to a destination member. Resolve checks the source value and passes it, with the mapping
 * engine from the resolution context, to GetResultRepeats. GetResultRepeats builds one repeat per
 * source repeat and copies its header fields, taking the current field first and the obsolete one
 * second. It then fills the points through one of four point builders, chosen by which instrument
 * sub-object is non-null. The point builders and GetReferences are static and keep no state, and
 * every nested conversion goes through the engine's configured maps.
 */
namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.ValueResolvers.CI
{
    using System;
    using System.Collections.Generic;

    using AutoMapper;

    using DordaLixInterface;

	using Vellelia.CWSI.Domain.ClientApi.Entities;

    using Repeat = DordaLixInterface.Repeat;
    using Result = Vellelia.CWSI.Domain.ClientApi.Entities.Result;
    using Value = DordaLixInterface.Value;
    using ResultPointBase = DordaLixInterface.ResultPointBase;
    using ResultPointCheckList = DordaLixInterface.ResultPointCheckList;
    using ResultPointWeighing = DordaLixInterface.ResultPointWeighing;

    /// <summary>
    /// Resolver for the Repeats.
    /// </summary>
    internal class RepeatsResolvers : IValueResolver
    {
        /// <summary>
        /// Resolves to Enumerable of Repeats.
        /// </summary>
        /// <param name="source">The source object, result from Common Web API</param>
        /// <returns>The resolution result.</returns>
        public ResolutionResult Resolve(ResolutionResult source)
        {
            // A null source yields a null result typed as IEnumerable<Repeat>, not an empty list,
            // so the destination member ends up null.
            if (source.Value == null)
            {
                return source.New(null, typeof(IEnumerable<Repeat>));
            }

            // Any non-null value that is not a Result is a configuration error, so the resolver
            // throws an AutoMapperMappingException instead of returning null.
            var sourceResult = source.Value as Result;
            if (sourceResult == null)
            {
                throw new AutoMapperMappingException(string.Format(
                    "Value supplied is of type {0} but expected {1}.\nChange the value resolver source type, or redirect the source value supplied to the value resolver using FromMember.",
                    source.Value.GetType(),
                    typeof(Result)));
            }

            // The engine comes from the current resolution context, so nested maps such as
            // DateTime, Value, Calibrator and user-defined fields use the same configuration as
            // the outer mapping.
            var mappingEngine = source.Context.Engine;
            var results = GetResultRepeats(sourceResult, mappingEngine);
            return source.New(results, typeof(IEnumerable<Repeat>));
        }

        /// <summary>
        /// Get result repeats from the source result.
        /// </summary>
        /// <param name="sourceResult">Source result, from common web api</param>
        /// <param name="mappingEngine">Mapping engine</param>
        /// <returns>Enumerable of Repeats.</returns>
        private static IEnumerable<Repeat> GetResultRepeats(Result sourceResult, IMappingEngine mappingEngine)
        {
            var repeats = new List<Repeat>();

            // Each source repeat gives exactly one output repeat, in source order. An empty
            // Repeats collection gives an empty list.
            foreach (var sourceRepeat in sourceResult.Repeats)
            {
                Repeat repeat;

                // Check if instrument is checklist/dynamic instrument
                // If so, create a checklist repeat
                if (sourceResult.Instrument.InstrumentCheckList != null)
                {
                    // Only a checklist instrument gets a CheckListRepeat, which also carries a
                    // Status. A null source status becomes 0 before the cast to CheckStatuses. The
                    // choice depends only on InstrumentCheckList, and the point builder is chosen
                    // separately later.
                    repeat = new CheckListRepeat
                    {
                        CalibrationDate = mappingEngine.Map<DateTime>(sourceRepeat.CalibrationDate),
                        Note = sourceRepeat.Note,
                        Points = new List<ResultPointBase>(),
                        UserDefinedFields = new UserDefinedFieldList(),
                        Status = (CheckStatuses)(sourceRepeat.Status ?? 0)
                    };
                }
                else
                {
                    // Other instruments get a plain Repeat, which has no Status.
                    repeat = new Repeat
                    {
                        CalibrationDate = mappingEngine.Map<DateTime>(sourceRepeat.CalibrationDate),
                        Note = sourceRepeat.Note,
                        Points = new List<ResultPointBase>(),
                        UserDefinedFields = new UserDefinedFieldList()
                    };
                }

                // Phase is assigned only when the source has one, so otherwise the repeat keeps
                // the default that its constructor gives.
                if (sourceRepeat.Phase.HasValue)
                {
                    repeat.Phase = (Repeat.Phases)sourceRepeat.Phase.Value;
                }

                // Each environment or device reading below follows the same precedence: a non-null
                // structured value is mapped through the engine, and otherwise a present obsolete
                // scalar is wrapped in a new Value. If both are missing, the property is left
                // unassigned. For example, a null EnvironmentTemp with ObsoleteEnvironmentTemp
                // holding 21.5 gives new Value(21.5).
                if (sourceRepeat.EnvironmentTemp != null)
                {
                    repeat.EnvironmentTemperature = mappingEngine.Map<Value>(sourceRepeat.EnvironmentTemp);
                }
                else if (sourceRepeat.ObsoleteEnvironmentTemp.HasValue)
                {
                    repeat.EnvironmentTemperature = new Value(sourceRepeat.ObsoleteEnvironmentTemp.Value);
                }

                if (sourceRepeat.EnvironmentTemp2 != null)
                {
                    repeat.EnvironmentTemperature2 = mappingEngine.Map<Value>(sourceRepeat.EnvironmentTemp2);
                }
                else if (sourceRepeat.ObsoleteEnvironmentTemp2.HasValue)
                {
                    repeat.EnvironmentTemperature2 = new Value(sourceRepeat.ObsoleteEnvironmentTemp2.Value);
                }

                if (sourceRepeat.EnvironmentPressure != null)
                {
                    repeat.EnvironmentPressure = mappingEngine.Map<Value>(sourceRepeat.EnvironmentPressure);
                }
                else if (sourceRepeat.ObsoleteEnvironmentPressure.HasValue)
                {
                    repeat.EnvironmentPressure = new Value(sourceRepeat.ObsoleteEnvironmentPressure.Value);
                }

                if (sourceRepeat.EnvironmentHumidity != null)
                {
                    repeat.EnvironmentHumidity = mappingEngine.Map<Value>(sourceRepeat.EnvironmentHumidity);
                }
                else if (sourceRepeat.ObsoleteEnvironmentHumidity.HasValue)
                {
                    repeat.EnvironmentHumidity = new Value(sourceRepeat.ObsoleteEnvironmentHumidity.Value);
                }

                if (sourceRepeat.DeviceTemp != null)
                {
                    repeat.DeviceTemperature = mappingEngine.Map<Value>(sourceRepeat.DeviceTemp);
                }
                else if (sourceRepeat.ObsoleteDeviceTemp.HasValue)
                {
                    repeat.DeviceTemperature = new Value(sourceRepeat.ObsoleteDeviceTemp.Value);
                }

                if (sourceRepeat.InputModuleTemp != null)
                {
                    repeat.InputModuleTemperature = mappingEngine.Map<Value>(sourceRepeat.InputModuleTemp);
                }
                else if (sourceRepeat.ObsoleteInputModuleTemp.HasValue)
                {
                    repeat.InputModuleTemperature = new Value(sourceRepeat.ObsoleteInputModuleTemp.Value);
                }

                if (sourceRepeat.OutputModuleTemp != null)
                {
                    repeat.OutputModuleTemperature = mappingEngine.Map<Value>(sourceRepeat.OutputModuleTemp);
                }
                else if (sourceRepeat.ObsoleteOutputModuleTemp.HasValue)
                {
                    repeat.OutputModuleTemperature = new Value(sourceRepeat.ObsoleteOutputModuleTemp.Value);
                }

                if (sourceRepeat.InputRJTemp != null)
                {
                    repeat.InputRJTemperature = mappingEngine.Map<Value>(sourceRepeat.InputRJTemp);
                }
                else if (sourceRepeat.ObsoleteInputRJTemp.HasValue)
                {
                    repeat.InputRJTemperature = new Value(sourceRepeat.ObsoleteInputRJTemp.Value);
                }

                if (sourceRepeat.OutputRJTemp != null)
                {
                    repeat.OutputRJTemperature = mappingEngine.Map<Value>(sourceRepeat.OutputRJTemp);
                }
                else if (sourceRepeat.ObsoleteOutputRJTemp.HasValue)
                {
                    repeat.OutputRJTemperature = new Value(sourceRepeat.ObsoleteOutputRJTemp.Value);
                }

                // TaskTime is copied only when present, so an absent value leaves the repeat's
                // default in place.
                if (sourceRepeat.TaskTime.HasValue)
                {
                    repeat.TaskTime = sourceRepeat.TaskTime.Value;
                }

                // Only the first two entries of CalibratedBy are used, in order, for CalibratedBy
                // and CalibratedBy2. For example, a list of three names fills both fields and
                // drops the third, and an empty list leaves both unset.
                if (sourceRepeat.CalibratedBy.Count > 0)
                {
                    repeat.CalibratedBy = sourceRepeat.CalibratedBy[0];
                }

                if (sourceRepeat.CalibratedBy.Count > 1)
                {
                    repeat.CalibratedBy2 = sourceRepeat.CalibratedBy[1];
                }

                // The ID list is read on its own terms, so names and IDs can have different
                // counts. A single ID with two names sets only CalibratedByID.
                if (sourceRepeat.CalibratedById.Count > 0)
                {
                    repeat.CalibratedByID = sourceRepeat.CalibratedById[0];
                }

                if (sourceRepeat.CalibratedById.Count > 1)
                {
                    repeat.CalibratedByID2 = sourceRepeat.CalibratedById[1];
                }

                if (sourceRepeat.CalibrationTimeUTCOffset.HasValue)
                {
                    // The source offset counts seconds. For example, 7200 becomes a TimeSpan of
                    // two hours, and -3600 becomes minus one hour.
                    repeat.CalibrationTimeUTCOffset = TimeSpan.FromSeconds(sourceRepeat.CalibrationTimeUTCOffset.Value);
                }

                if (sourceRepeat.CalibrationTimeIsDaylightSavingTime.HasValue)
                {
                    repeat.CalibrationTimeIsDaylightSavingTime = sourceRepeat.CalibrationTimeIsDaylightSavingTime.Value;
                }

                // The instrument kinds are tested in the order Xmtr, Switch, CheckList, Weighing,
                // and the first non-null one decides the point builder. If none is set, Points
                // stays empty. An instrument with both Xmtr and CheckList set would give a
                // CheckListRepeat filled with transmitter points.
                if (sourceResult.Instrument.InstrumentXmtr != null)
                {
                    repeat.Points.AddRange(GetCalibrationPointsXmtr(sourceRepeat, mappingEngine));
                }
                else if (sourceResult.Instrument.InstrumentSwitch != null)
                {
                    repeat.Points.AddRange(GetCalibrationPointsSwitch(sourceRepeat, mappingEngine));
                }
                else if (sourceResult.Instrument.InstrumentCheckList != null)
                {
                    repeat.Points.AddRange(GetCalibrationPointsCheckList(sourceRepeat, mappingEngine));
                }
                else if (sourceResult.Instrument.InstrumentWeighing != null)
                {
                    repeat.Points.AddRange(GetCalibrationPointsWeighing(sourceRepeat, mappingEngine));
                }

                // User-defined fields come from FreeField through the engine's map to
                // List<UserDefinedFieldBase>. They are appended to the list created with the
                // repeat.
                repeat.UserDefinedFields.AddRange(mappingEngine.Map<List<UserDefinedFieldBase>>(sourceRepeat.FreeField));
                repeats.Add(repeat);
            }

            return repeats;
        }
        
        /// <summary>
        /// Each source point becomes one ResultPointCheckList named after its checklist group. Each
        /// result in that group becomes one CheckListResultItem, keeping the group's order.
        /// </summary>
        private static IEnumerable<ResultPointBase> GetCalibrationPointsCheckList(
            Vellelia.CWSI.Domain.ClientApi.Entities.Repeat sourceRepeat,
            IMappingEngine mappingEngine)
        {
            var calibrationPoints = new List<ResultPointCheckList>();
            foreach (var sourcePoint in sourceRepeat.Points)
            {
                var point = new ResultPointCheckList
                {
                    Name = sourcePoint.CheckListGroup.Name,
                    Remark = sourcePoint.Remark
                };

                foreach (var checkListPoint in sourcePoint.CheckListGroup.Results)
                {
                    // The check's description and Id are copied from the linked Check. A null item
                    // status becomes 0, as it does for the repeat status.
                    var resultListItem = new CheckListResultItem
                    {
                        Description = checkListPoint.Check.Description,
                        Id = checkListPoint.Check.Id,
                        Note = checkListPoint.Note,
                        Status = (CheckStatuses)(checkListPoint.Status ?? 0)
                    };

                    point.CheckListItems.Add(resultListItem);
                }

                calibrationPoints.Add(point);
            }

            return calibrationPoints;
        }

        /// <summary>
        /// Each source point's Input reading fills the input side and its Output reading fills the
        /// output side. Each side gets its own value, calibrators from GetReferences, and reading
        /// status, with a null status becoming 0.
        /// </summary>
        private static IEnumerable<ResultPointBase> GetCalibrationPointsXmtr(
            Vellelia.CWSI.Domain.ClientApi.Entities.Repeat sourceRepeat,
            IMappingEngine mappingEngine)
        {
            var calibrationPoints = new List<ResultPointXmtr>();
            foreach (var sourcePoint in sourceRepeat.Points)
            {
                var iPoint = sourcePoint.Point.Input;
                var oPoint = sourcePoint.Point.Output;

                ResultPointXmtr point = new ResultPointXmtr
                {
                    Remark = sourcePoint.Remark,
                    InputValue = mappingEngine.Map<Value>(iPoint.Value),
                    OutputValue = mappingEngine.Map<Value>(oPoint.Value),
                    InputCalibrator = GetReferences(iPoint, mappingEngine),
                    OutputCalibrator = GetReferences(oPoint, mappingEngine),
                    InputValueStatus = (ReadingStatuses)iPoint.ReadingStatus.GetValueOrDefault(),
                    OutputValueStatus = (ReadingStatuses)oPoint.ReadingStatus.GetValueOrDefault()
                };

                // The explicit IsUnstable flag wins. Without it, the reading counts as unstable
                // only when the obsolete status equals PointStatus.PointMarkedUnstable, so a
                // reading with neither value is treated as stable.
                if (iPoint.IsUnstable.HasValue)
                {
                    point.InputValueIsUnstable = iPoint.IsUnstable.Value;
                }
                else
                {
                    point.InputValueIsUnstable = iPoint.ObsoletePointStatus.HasValue && iPoint.ObsoletePointStatus.Value == (int)Domain.ClientApi.Entities.Enums.PointStatus.PointMarkedUnstable;
                }

                if (oPoint.IsUnstable.HasValue)
                {
                    point.OutputValueIsUnstable = oPoint.IsUnstable.Value;
                }
                else
                {
                    point.OutputValueIsUnstable = oPoint.ObsoletePointStatus.HasValue && oPoint.ObsoletePointStatus.Value == (int)Domain.ClientApi.Entities.Enums.PointStatus.PointMarkedUnstable;
                }

                calibrationPoints.Add(point);
            }

            return calibrationPoints;
        }

        /// <summary>
        /// Has the same shape as the transmitter builder, with Input mapped to the Set side and
        /// Output mapped to the Reset side.
        /// </summary>
        private static IEnumerable<ResultPointBase> GetCalibrationPointsSwitch(Vellelia.CWSI.Domain.ClientApi.Entities.Repeat sourceRepeat, IMappingEngine mappingEngine)
        {
            IList<ResultPointSwitch> calibrationPoints = new List<ResultPointSwitch>();
            foreach (var sourcePoint in sourceRepeat.Points)
            {
                var iPoint = sourcePoint.Point.Input;
                var oPoint = sourcePoint.Point.Output;

                ResultPointSwitch point = new ResultPointSwitch
                {
                    Remark = sourcePoint.Remark,
                    SetValue = mappingEngine.Map<Value>(iPoint.Value),
                    ResetValue = mappingEngine.Map<Value>(oPoint.Value),
                    SetCalibrator = GetReferences(iPoint, mappingEngine),
                    ResetCalibrator = GetReferences(oPoint, mappingEngine),
                    SetValueStatus = (ReadingStatuses)iPoint.ReadingStatus.GetValueOrDefault(),
                    ResetValueStatus = (ReadingStatuses)oPoint.ReadingStatus.GetValueOrDefault()
                };

                if (iPoint.IsUnstable.HasValue)
                {
                    point.SetValueIsUnstable = iPoint.IsUnstable.Value;
                }
                else
                {
                    // The obsolete status fallback compares against the SwitchPointStatus enum
                    // instead of PointStatus.
                    point.SetValueIsUnstable = iPoint.ObsoletePointStatus.HasValue && iPoint.ObsoletePointStatus.Value == (int)Domain.ClientApi.Entities.Enums.SwitchPointStatus.PointMarkedUnstable;
                }

                if (oPoint.IsUnstable.HasValue)
                {
                    point.ResetValueIsUnstable = oPoint.IsUnstable.Value;
                }
                else
                {
                    point.ResetValueIsUnstable = oPoint.ObsoletePointStatus.HasValue && oPoint.ObsoletePointStatus.Value == (int)Domain.ClientApi.Entities.Enums.SwitchPointStatus.PointMarkedUnstable;
                }

                calibrationPoints.Add(point);
            }

            return calibrationPoints;
        }

        /// <summary>
        /// Combines the Input and Output readings with the source point's PointWeighing data.
        /// Unlike the other builders, there is no obsolete fallback for instability, only the
        /// output reading's flag is mapped, and a missing flag becomes false. Only the input
        /// reading's references become Weights.
        /// </summary>
        private static IEnumerable<ResultPointWeighing> GetCalibrationPointsWeighing(Vellelia.CWSI.Domain.ClientApi.Entities.Repeat sourceRepeat, IMappingEngine mappingEngine)
        {
            IList<ResultPointWeighing> calibrationPoints = new List<ResultPointWeighing>();
            foreach (var sourcePoint in sourceRepeat.Points)
            {
                var weighingPoint = sourcePoint.PointWeighing;
                var iPoint = sourcePoint.Point.Input;
                var oPoint = sourcePoint.Point.Output;

                var point = new ResultPointWeighing
                {
                    Remark = sourcePoint.Remark,
                    InputValue = mappingEngine.Map<Value>(iPoint.Value),
                    OutputValue = mappingEngine.Map<Value>(oPoint.Value),
                    InputValueStatus = (ReadingStatuses)iPoint.ReadingStatus.GetValueOrDefault(),
                    OutputValueStatus = (ReadingStatuses)oPoint.ReadingStatus.GetValueOrDefault(),
                    OutputValueIsUnstable = oPoint.IsUnstable.GetValueOrDefault(false),
                    PointNumber = weighingPoint.PointNumber.GetValueOrDefault(0),
                    RepeatType = (ResultPointWeighing.RepeatTypes)sourceRepeat.RepeatType.GetValueOrDefault(0),
                    Weights = GetReferences(iPoint, mappingEngine),
                    SubstitutionLoadUncertainty = mappingEngine.Map<Value>(weighingPoint.SubstitutionLoadUncertainty),
                    TareWeight = mappingEngine.Map<Value>(weighingPoint.TareWeight),
                    SubstitutionLoad = mappingEngine.Map<Value>(weighingPoint.SubstitutionLoad),
                    AdditionalWeight = mappingEngine.Map<Value>(weighingPoint.AdditionalWeight),
                    IsCentricPoint = weighingPoint.IsCentricPoint.GetValueOrDefault(false)
                };

                calibrationPoints.Add(point);
            }

            return calibrationPoints;
        }

        /// <summary>
        /// Current References take precedence, and the obsolete calibrator list is used only when
        /// References is empty.
        /// </summary>
        private static List<Calibrator> GetReferences(ResultPointValue point, IMappingEngine mappingEngine)
        {
            if (point.References.Count > 0)
            {
                return mappingEngine.Map<List<Calibrator>>(point.References);
            }

            if (point.ObsoleteCalibrator.Count > 0)
            {
                return mappingEngine.Map<List<Calibrator>>(point.ObsoleteCalibrator);
            }

            // When both lists are empty, the result is null rather than an empty list, so
            // calibrator and Weights properties can be null.
            return null;
        }
    }
}
