/*
 * Converts a client-side instrument entity into the matching CI procedure object during an
 * AutoMapper resolution, picking a branch by which of four instrument types the source value is.
 * Each branch first builds the shared fields from the instrument's base procedure through
 * GetProcedureBase. If the type-specific procedure is present, the branch then creates the target
 * when the base part was absent and copies each optional field only when it carries a value.
 * Nested collections, lists and some values go back through the mapping engine from the resolution
 * context, so the outcome depends on the maps configured there. The result is wrapped by
 * source.New together with the concrete procedure type.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AutoMapper;
using Vellelia.CWSI.Domain.ClientApi.Entities;
using DordaLixInterface;
using Value = DordaLixInterface.Value;
using ErrorLimit = DordaLixInterface.ErrorLimit;
using InstrumentXmtr = Vellelia.CWSI.Domain.ClientApi.Entities.InstrumentXmtr;
using InstrumentSwitch = Vellelia.CWSI.Domain.ClientApi.Entities.InstrumentSwitch;
using InstrumentCheckList = Vellelia.CWSI.Domain.ClientApi.Entities.InstrumentCheckList;
using InstrumentWeighing = Vellelia.CWSI.Domain.ClientApi.Entities.InstrumentWeighing;

namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.ValueResolvers.CI
{
    /// <summary>
    /// Maps Client API's InstrumentXmtr, InstrumentSwitch, InstrumentCheckList or InstrumentWeighing to CI DataSet.
    /// </summary>
    /// <seealso cref="AutoMapper.IValueResolver" />
    internal class CalibrationProcedureResolver : IValueResolver
    {
        /// <summary>
        /// Performs conversion from Client API's <see cref="CalibrationProcedureXmtr" /> to CI'sS <see cref="ProcedureXmtr" />.
        /// </summary>
        /// <param name="source">The source of the mapping.</param>
        /// <returns>
        ///   <see cref="ResolutionResult" /> that contains the resolved values.
        /// </returns>
        public ResolutionResult Resolve(ResolutionResult source)
        {
            // A null source value returns before any casts, giving a null result declared as the
            // base procedure type rather than a concrete one.
            if (source.Value == null)
            {
                return source.New(null, typeof(ProcedureBase));
            }

            // Each `as` cast yields null when the value is not of that type, and the if-chain
            // below tests them in this order, so a value that satisfies more than one cast takes
            // the first matching branch.
            var instrument = source.Value as InstrumentXmtr;
            var instrumentSwitch = source.Value as InstrumentSwitch;
            var instrumentCheckList = source.Value as InstrumentCheckList;
            var instrumentWeighing = source.Value as InstrumentWeighing;

            // The engine from the current context is reused for every nested Map call below,
            // including those in GetProcedureBase, so nested conversions follow the same
            // configuration as the outer mapping.
            IMappingEngine mappingEngine = source.Context.Engine;

            if (instrument != null)
            {
                // This is null when the instrument has no base procedure, and it stays null, and
                // is returned as null, unless the transmitter procedure below is present.
                var value = GetProcedureBase<ProcedureXmtr>(instrument.CalibrationProcedureBase, mappingEngine);

                if (instrument.CalibrationProcedureXmtr != null)
                {
                    var clientApiCalibrationProcedureXmtrEntity = instrument.CalibrationProcedureXmtr;
                    // A bare procedure is created only when the base part was missing, so fields
                    // already set from the base are kept and the transmitter fields are layered on
                    // top.
                    value = value ?? new ProcedureXmtr();

                    if (clientApiCalibrationProcedureXmtrEntity.TestPointCollection != null)
                    {
                        // Only points that have a Value with a Reading are mapped; for example,
                        // five points where two lack readings give a three-item list. Points must
                        // be non-null whenever TestPointCollection is set, since only the
                        // container is checked.
                        value.TestPoints =
                            mappingEngine.Map<List<TestPoint>>(
                                clientApiCalibrationProcedureXmtrEntity.TestPointCollection.Points.Where(
                                    p => p.Value != null && p.Value.Reading.HasValue));
                    }

                    // The first error limit has a special role: its reject thresholds and
                    // resolution go onto the procedure itself, while any further entries become
                    // the ErrorLimits list.
                    if (clientApiCalibrationProcedureXmtrEntity.ErrorLimits != null &&
                        clientApiCalibrationProcedureXmtrEntity.ErrorLimits.Count > 0)
                    {
                        // Each of the first limit's three parts is checked on its own, so any part
                        // that is absent leaves its procedure field untouched.
                        if (clientApiCalibrationProcedureXmtrEntity.ErrorLimits[0].RejectIfBase.HasValue)
                        {
                            // RejectIfBase maps to RejectIfConstant, and unlike the switch branch,
                            // the constant and relative reject values can both be set together.
                            value.RejectIfConstant =
                                new Value(clientApiCalibrationProcedureXmtrEntity.ErrorLimits[0].RejectIfBase.Value);
                        }

                        if (clientApiCalibrationProcedureXmtrEntity.ErrorLimits[0].RejectIfRelative.HasValue)
                        {
                            value.RejectIfRelative =
                                new Value(clientApiCalibrationProcedureXmtrEntity.ErrorLimits[0].RejectIfRelative.Value);
                        }

                        if (clientApiCalibrationProcedureXmtrEntity.ErrorLimits[0].Resolution != null)
                        {
                            // Resolution is nullable, and its numeric value is cast straight to
                            // ValueResolution, so an unmatched number becomes an unnamed enum
                            // value rather than an error.
                            value.ErrorResolution =
                                (ValueResolution)
                                    clientApiCalibrationProcedureXmtrEntity.ErrorLimits[0].Resolution.Value;
                        }

                        // Skip(1) drops the entry already used above; with three limits, the first
                        // feeds the reject values and the other two are mapped. With exactly one
                        // limit, ErrorLimits is not assigned at all.
                        if (clientApiCalibrationProcedureXmtrEntity.ErrorLimits.Count > 1)
                        {
                            value.ErrorLimits =
                                mappingEngine.Map<List<ErrorLimit>>(
                                    clientApiCalibrationProcedureXmtrEntity.ErrorLimits.Skip(1));
                        }
                    }

                    // Each optional limit below is wrapped in a new Value only when present, so an
                    // absent client value leaves the procedure field unchanged instead of clearing
                    // it.
                    if (clientApiCalibrationProcedureXmtrEntity.AdjustLimit.HasValue)
                    {
                        value.AdjustIf = new Value(clientApiCalibrationProcedureXmtrEntity.AdjustLimit.Value);
                    }

                    if (clientApiCalibrationProcedureXmtrEntity.DontAdjustIfLimit.HasValue)
                    {
                        value.DoNotAdjustIf =
                            new Value(clientApiCalibrationProcedureXmtrEntity.DontAdjustIfLimit.Value);
                    }

                    if (clientApiCalibrationProcedureXmtrEntity.AdjustToLimit.HasValue)
                    {
                        value.AdjustTo = new Value(clientApiCalibrationProcedureXmtrEntity.AdjustToLimit.Value);
                    }

                    if (clientApiCalibrationProcedureXmtrEntity.AsymmetricErrorLimitMultiplier.HasValue)
                    {
                        value.AsymmetricErrorLimitMultiplier =
                            clientApiCalibrationProcedureXmtrEntity.AsymmetricErrorLimitMultiplier.Value;
                    }

                    if (clientApiCalibrationProcedureXmtrEntity.AsymmetricMultiplierSide.HasValue)
                    {
                        // The enum conversions in this block cast the client's underlying number
                        // directly, which relies on the client and CI enums sharing numeric
                        // values.
                        value.AsymmetricMultiplierSide =
                            (MultiplierSides)clientApiCalibrationProcedureXmtrEntity.AsymmetricMultiplierSide.Value;
                    }

                    if (clientApiCalibrationProcedureXmtrEntity.ErrorCalcSide.HasValue)
                    {
                        value.ErrorCalcSide =
                            (ProcedureBase.ErrorCalcSides)clientApiCalibrationProcedureXmtrEntity.ErrorCalcSide.Value;
                    }

                    // The remaining transmitter settings, from output test points to transition
                    // point unit, follow the same copy-if-present rule.
                    if (clientApiCalibrationProcedureXmtrEntity.TestPointsOnOutput.HasValue)
                    {
                        value.TestPointsOnOutput = clientApiCalibrationProcedureXmtrEntity.TestPointsOnOutput.Value;
                    }

                    if (clientApiCalibrationProcedureXmtrEntity.TestPointScalabilityMode.HasValue)
                    {
                        value.TestPointScalabilityMode =
                            (ProcedureBase.TestPointScalabilityModes)
                                clientApiCalibrationProcedureXmtrEntity.TestPointScalabilityMode.Value;
                    }

                    if (clientApiCalibrationProcedureXmtrEntity.SetpointDelayTime.HasValue)
                    {
                        value.SetPointDelayTime = clientApiCalibrationProcedureXmtrEntity.SetpointDelayTime.Value;
                    }

                    if (clientApiCalibrationProcedureXmtrEntity.CalibrationMethod.HasValue)
                    {
                        value.CalibrationMethod =
                            (ProcedureXmtr.CalibrationMethods)
                                clientApiCalibrationProcedureXmtrEntity.CalibrationMethod.Value;
                    }

                    if (clientApiCalibrationProcedureXmtrEntity.ReqStableOutputSignal.HasValue)
                    {
                        value.RequireStableOutputSignal = clientApiCalibrationProcedureXmtrEntity.ReqStableOutputSignal.Value;
                    }

                    if (clientApiCalibrationProcedureXmtrEntity.TransitionPointUnit.HasValue)
                    {
                        value.TransitionPointUnit =
                            (TransitionPointUnits)clientApiCalibrationProcedureXmtrEntity.TransitionPointUnit.Value;
                    }
                }

                // Every transmitter reaches this line, even when both its base and specific
                // procedures are null, in which case a null value is returned tagged as
                // ProcedureXmtr.
                return source.New(value, typeof(ProcedureXmtr));
            }

            if (instrumentSwitch != null)
            {
                // This follows the transmitter pattern: base fields come first, then
                // switch-specific fields are applied only when the switch procedure exists.
                var value = GetProcedureBase<ProcedureSwitch>(instrumentSwitch.CalibrationProcedureBase, mappingEngine);
                if (instrumentSwitch.CalibrationProcedureSwitch != null)
                {
                    var clientApiCalibrationProcedureSwitchEntity = instrumentSwitch.CalibrationProcedureSwitch;
                    value = value ?? new ProcedureSwitch();
                    // Scan limits, repeat count, timing values and flags are plain copies, each
                    // applied only when the client supplies a value.
                    if (clientApiCalibrationProcedureSwitchEntity.ScanLowLimit.HasValue)
                    {
                        value.ScanLowLimit = clientApiCalibrationProcedureSwitchEntity.ScanLowLimit.Value;
                    }

                    if (clientApiCalibrationProcedureSwitchEntity.ScanHighLimit.HasValue)
                    {
                        value.ScanHighLimit = clientApiCalibrationProcedureSwitchEntity.ScanHighLimit.Value;
                    }

                    if (clientApiCalibrationProcedureSwitchEntity.TestRepeatCount.HasValue)
                    {
                        value.TestRepeatCount = clientApiCalibrationProcedureSwitchEntity.TestRepeatCount.Value;
                    }

                    if (clientApiCalibrationProcedureSwitchEntity.AutoTest.HasValue)
                    {
                        value.AutoTest = clientApiCalibrationProcedureSwitchEntity.AutoTest.Value;
                    }

                    if (clientApiCalibrationProcedureSwitchEntity.PreScanning.HasValue)
                    {
                        value.Prescanning = clientApiCalibrationProcedureSwitchEntity.PreScanning.Value;
                    }

                    if (clientApiCalibrationProcedureSwitchEntity.PreScanStepDelay.HasValue)
                    {
                        value.PrescanStepDelay = clientApiCalibrationProcedureSwitchEntity.PreScanStepDelay.Value;
                    }

                    if (clientApiCalibrationProcedureSwitchEntity.TravelTime.HasValue)
                    {
                        value.TravelTime = clientApiCalibrationProcedureSwitchEntity.TravelTime.Value;
                    }

                    if (clientApiCalibrationProcedureSwitchEntity.FinalRampDelay.HasValue)
                    {
                        value.FinalRampDelay = clientApiCalibrationProcedureSwitchEntity.FinalRampDelay.Value;
                    }

                    if (clientApiCalibrationProcedureSwitchEntity.ResetErrorMultiplier.HasValue)
                    {
                        value.ResetErrMult = clientApiCalibrationProcedureSwitchEntity.ResetErrorMultiplier.Value;
                    }

                    if (clientApiCalibrationProcedureSwitchEntity.ErrorDirectionSet.HasValue)
                    {
                        // Set and reset error directions are separate fields, but both are cast to
                        // the same ProcedureSwitch.ErrorDirections enum.
                        value.ErrDirecnSet =
                            (ProcedureSwitch.ErrorDirections)clientApiCalibrationProcedureSwitchEntity.ErrorDirectionSet.Value;
                    }

                    if (clientApiCalibrationProcedureSwitchEntity.ErrorDirectionReset.HasValue)
                    {
                        value.ErrDirecnReset =
                            (ProcedureSwitch.ErrorDirections)clientApiCalibrationProcedureSwitchEntity.ErrorDirectionReset.Value;
                    }

                    // A switch has a single error limit rather than the transmitter's list, so
                    // nothing here feeds an ErrorLimits collection.
                    if ((clientApiCalibrationProcedureSwitchEntity.ErrorLimit) != null)
                    {
                        // A switch has only one reject value. RejectIfBase wins when both are
                        // present, and RejectIfRelative is used only when the base one is missing;
                        // for example, base 0.5 and relative 2 give a RejectIf of 0.5.
                        if (clientApiCalibrationProcedureSwitchEntity.ErrorLimit.RejectIfBase.HasValue)
                        {
                            value.RejectIf =
                                new Value(clientApiCalibrationProcedureSwitchEntity.ErrorLimit.RejectIfBase.Value);
                        }
                        else if (clientApiCalibrationProcedureSwitchEntity.ErrorLimit.RejectIfRelative.HasValue)
                        {
                            value.RejectIf =
                                new Value(clientApiCalibrationProcedureSwitchEntity.ErrorLimit.RejectIfRelative.Value);
                        }

                        // Resolution is copied whichever reject value was chosen, including when
                        // neither was present.
                        if (clientApiCalibrationProcedureSwitchEntity.ErrorLimit.Resolution != null)
                        {
                            value.ErrorResolution =
                                (ValueResolution)clientApiCalibrationProcedureSwitchEntity.ErrorLimit.Resolution.Value;
                        }
                    }

                    // Adjust limits and asymmetric settings mirror the transmitter branch and are
                    // copied only when present.
                    if (clientApiCalibrationProcedureSwitchEntity.AdjustLimit.HasValue)
                    {
                        value.AdjustIf = new Value(clientApiCalibrationProcedureSwitchEntity.AdjustLimit.Value);
                    }

                    if (clientApiCalibrationProcedureSwitchEntity.DontAdjustIfLimit.HasValue)
                    {
                        value.DoNotAdjustIf =
                            new Value(clientApiCalibrationProcedureSwitchEntity.DontAdjustIfLimit.Value);
                    }

                    if (clientApiCalibrationProcedureSwitchEntity.AdjustToLimit.HasValue)
                    {
                        value.AdjustTo = new Value(clientApiCalibrationProcedureSwitchEntity.AdjustToLimit.Value);
                    }

                    if (clientApiCalibrationProcedureSwitchEntity.AsymmetricErrorLimitMultiplier.HasValue)
                    {
                        value.AsymmetricErrorLimitMultiplier =
                            clientApiCalibrationProcedureSwitchEntity.AsymmetricErrorLimitMultiplier.Value;
                    }

                    if (clientApiCalibrationProcedureSwitchEntity.AsymmetricMultiplierSide.HasValue)
                    {
                        value.AsymmetricMultiplierSide =
                            (MultiplierSides)clientApiCalibrationProcedureSwitchEntity.AsymmetricMultiplierSide.Value;
                    }
                }

                // This returns null typed as ProcedureSwitch when neither a base nor a switch
                // procedure was supplied.
                return source.New(value, typeof(ProcedureSwitch));
            }

            if (instrumentCheckList != null)
            {
                // Base fields come first, and checklist-specific data is applied only when the
                // checklist procedure is present.
                var value = GetProcedureBase<ProcedureCheckList>(instrumentCheckList.CalibrationProcedureBase, mappingEngine);
                if (instrumentCheckList.CalibrationProcedureCheckList != null)
                {
                    var procedureCheckListEntity = instrumentCheckList.CalibrationProcedureCheckList;
                    value = value ?? new ProcedureCheckList();

                    // The groups are mapped as a whole and then appended one by one to
                    // CheckListGroups, so the procedure must already expose that collection as a
                    // non-null instance.
                    foreach (
                        var checkListGroup in mappingEngine.Map<IEnumerable<CheckListGroup>>(procedureCheckListEntity.Groups))
                    {
                        value.CheckListGroups.Add(checkListGroup);
                    }

                    // Description is assigned unconditionally, so a null client description is
                    // copied as null.
                    value.Description = procedureCheckListEntity.Description;

                    // Only RequireResultNote is guarded here; it is nullable, and its number is
                    // cast to RequireResultsNotes.
                    if (procedureCheckListEntity.RequireResultNote != null)
                    {
                        value.RequireResultsNote =
                            (RequireResultsNotes)procedureCheckListEntity.RequireResultNote.Value;
                    }
                }

                return source.New(value, typeof(ProcedureCheckList));
            }

            if (instrumentWeighing != null)
            {
                // For weighing, the specific procedure is handled with an early return instead of
                // a nested block, which gives the same outcome as the other branches.
                var value = GetProcedureBase<ProcedureWeighing>(instrumentWeighing.CalibrationProcedureBase, mappingEngine);

                var procedureWeighingEntity = instrumentWeighing.CalibrationProcedureWeighing;
                if (procedureWeighingEntity == null)
                {
                    // This returns whatever GetProcedureBase produced, which may be null, when
                    // there is no weighing procedure.
                    return source.New(value, typeof(ProcedureWeighing));
                }

                value = value ?? new ProcedureWeighing();

                // These four values go through the mapping engine with no null check, so what an
                // absent client value becomes depends on the configured Value map.
                value.MinimumWeightUncertError =
                    mappingEngine.Map<Value>(procedureWeighingEntity.MinimumWeightUncertError);
                value.RepeatabilityStdDevError =
                    mappingEngine.Map<Value>(procedureWeighingEntity.RepeatabilityStdDevError);
                value.USP41RepeatabilityAccuracyLimit =
                    mappingEngine.Map<Value>(procedureWeighingEntity.USP41RepeatabilityAccuracyLimit);
                value.USP41STDReplacementFactor =
                    mappingEngine.Map<Value>(procedureWeighingEntity.USP41STDReplacementFactor);

                // Each of the four test-point sets uses the transmitter branch's filter and keeps
                // only points with a Value that has a Reading. A set whose container is null keeps
                // its current value.
                if (procedureWeighingEntity.EccentricityTestPoints != null)
                {
                    value.EccentricityTestPoints =
                        mappingEngine.Map<List<TestPoint>>(procedureWeighingEntity.EccentricityTestPoints.Points.Where(p => p.Value != null && p.Value.Reading.HasValue));
                }

                if (procedureWeighingEntity.MinimumWeightTestPoints != null)
                {
                    value.MinimumWeightTestPoints =
                        mappingEngine.Map<List<TestPoint>>(procedureWeighingEntity.MinimumWeightTestPoints.Points.Where(p => p.Value != null && p.Value.Reading.HasValue));
                }

                if (procedureWeighingEntity.RepeatabilityTestPoints != null)
                {
                    value.RepeatabilityTestPoints =
                        mappingEngine.Map<List<TestPoint>>(procedureWeighingEntity.RepeatabilityTestPoints.Points.Where(p => p.Value != null && p.Value.Reading.HasValue));
                }

                if (procedureWeighingEntity.WeighingTestPoints != null)
                {
                    value.WeighingTestPoints =
                        mappingEngine.Map<List<TestPoint>>(procedureWeighingEntity.WeighingTestPoints.Points.Where(p => p.Value != null && p.Value.Reading.HasValue));
                }

                if (procedureWeighingEntity.ErrorLimits != null)
                {
                    // Unlike the transmitter branch, all weighing error limits go into the list,
                    // and none is split off for reject values.
                    value.ErrorLimits = mappingEngine.Map<List<ErrorLimit>>(procedureWeighingEntity.ErrorLimits);
                }

                // The remaining weighing fields follow the copy-if-present rule, and the enum
                // fields among them are cast numerically from the client values.
                if (procedureWeighingEntity.AccuracyClass.HasValue)
                {
                    value.AccuracyClass =
                        (ProcedureWeighing.AccuracyClasses)procedureWeighingEntity.AccuracyClass.Value;
                }

                if (procedureWeighingEntity.HysteresisInUncertainty.HasValue)
                {
                    value.HysteresisInUncertainty = procedureWeighingEntity.HysteresisInUncertainty.Value;
                }

                if (procedureWeighingEntity.ServiceErrors.HasValue)
                {
                    value.ServiceErrors = procedureWeighingEntity.ServiceErrors.Value;
                }

                if (procedureWeighingEntity.TestPointsOnOutput.HasValue)
                {
                    value.TestPointsOnOutput = procedureWeighingEntity.TestPointsOnOutput.Value;
                }

                if (procedureWeighingEntity.USP41Repeatability.HasValue)
                {
                    value.USP41Repeatability = procedureWeighingEntity.USP41Repeatability.Value;
                }

                if (procedureWeighingEntity.EccentricityUncertaintyMode.HasValue)
                {
                    value.EccentricityUncertaintyMode =
                        (ProcedureWeighing.EccentricityUncertaintyModes)
                            procedureWeighingEntity.EccentricityUncertaintyMode.Value;
                }

                if (procedureWeighingEntity.ErrorCalcSide.HasValue)
                {
                    value.ErrorCalcSide =
                        (ProcedureBase.ErrorCalcSides)procedureWeighingEntity.ErrorCalcSide.Value;
                }

                if (procedureWeighingEntity.MinimumWeightKValue.HasValue)
                {
                    value.MinimumWeightKValue = procedureWeighingEntity.MinimumWeightKValue.Value;
                }

                if (procedureWeighingEntity.MassMode.HasValue)
                {
                    value.MassMode = (ProcedureWeighing.MassModes)procedureWeighingEntity.MassMode.Value;
                }

                if (procedureWeighingEntity.NoLoadUncertaintyFormula.HasValue)
                {
                    value.NoLoadUncertaintyFormula =
                        (ProcedureWeighing.NoLoadUncertaintyFormulas)
                            procedureWeighingEntity.NoLoadUncertaintyFormula.Value;
                }

                if (procedureWeighingEntity.TestPointScalabilityMode.HasValue)
                {
                    value.TestPointScalabilityMode =
                        (ProcedureBase.TestPointScalabilityModes)
                            procedureWeighingEntity.TestPointScalabilityMode.Value;
                }

                if (procedureWeighingEntity.UncertaintyAtNoLoadPointMode.HasValue)
                {
                    value.UncertaintyAtNoLoadPointMode =
                        (ProcedureWeighing.UncertaintyAtNoLoadPointModes)
                            procedureWeighingEntity.UncertaintyAtNoLoadPointMode.Value;
                }

                // At this point the procedure carries the base fields, the weighing fields, or
                // both.
                return source.New(value, typeof(ProcedureWeighing));
            }
            // This is reached only for a non-null value that matched none of the four casts, and
            // the message reports its runtime type.
            throw new AutoMapperMappingException(string.Format(
                @"Value supplied is of type {0} but expected {1}, {2} or {3}.
                    Change the value resolver source type, or redirect the source value 
                    supplied to the value resolver using FromMember.", source.Value.GetType(),
                                                               typeof (InstrumentXmtr), typeof(InstrumentSwitch), typeof(InstrumentCheckList)));
        }

        #region Private Methods
        /// <summary>
        /// Builds a target procedure of type T from the shared base data, or returns null when
        /// there is none, which leaves it to each caller to create an empty T. The new() constraint
        /// lets one method build any concrete procedure type.
        /// </summary>
        private static T GetProcedureBase<T>(CalibrationProcedureBase calibrationProcedureBase, IMappingEngine mappingEngine)
                  where T : ProcedureBase, new()
        {
            if (calibrationProcedureBase == null)
            {
                return null;
            }

            // Notes and the work-order number are copied directly, while free fields, dates and
            // recommended references are converted by the mapping engine. All of these are set on
            // every call, with no presence check.
            var dataSetProcedureBase = new T
            {
                BeforeCalibrationNote = calibrationProcedureBase.BeforeNote,
                AdjustmentNote = calibrationProcedureBase.AdjustNote,
                AfterCalibrationNote = calibrationProcedureBase.AfterNote,
                UserDefinedFields =
                    mappingEngine.Map<UserDefinedFieldList>(
                        calibrationProcedureBase.FreeFields),
                PreviousCalDate =
                    mappingEngine.Map<DateTime>(
                        calibrationProcedureBase.PreviousCalibrationDate),
                CalibrationDueDate =
                    mappingEngine.Map<DateTime>(
                        calibrationProcedureBase.CalibrationDueDate),
                WorkorderNumber = calibrationProcedureBase.WorkOrderNumber,
                WorkorderStartDate =
                    mappingEngine.Map<DateTime>(
                        calibrationProcedureBase.WorkOrderStartDate),
                WorkorderEndDate =
                    mappingEngine.Map<DateTime>(
                        calibrationProcedureBase.WorkOrderEndDate),
                RecommendedReferences =
                    mappingEngine.Map<List<ReferenceID>>
                        (calibrationProcedureBase.RecommendedReferences)
            };

            // Each field from here on is optional and is written only when the client supplies it;
            // otherwise the value from T's constructor remains.
            if (calibrationProcedureBase.ErrorType != null)
            {
                dataSetProcedureBase.ErrorType =
                    (ProcedureBase.ErrorTypes)
                    calibrationProcedureBase.ErrorType.Value;
            }
            if (calibrationProcedureBase.AsFoundCount.HasValue)
            {
                dataSetProcedureBase.AsFoundRepeatCount =
                    calibrationProcedureBase.AsFoundCount.Value;
            }
            if (calibrationProcedureBase.AsLeftCount.HasValue)
            {
                dataSetProcedureBase.AsLeftRepeatCount =
                    calibrationProcedureBase.AsLeftCount.Value;
            }
            // The period value, unit and display value are checked separately, so any subset may
            // be set; for example, a period with no unit leaves the unit at its default.
            if (calibrationProcedureBase.CalibrationPeriod.HasValue)
            {
                dataSetProcedureBase.CalibrationPeriod =
                    calibrationProcedureBase.CalibrationPeriod.Value;
            }

            // The unit is a reference value, so it is tested against null and assigned as it is
            // rather than through .Value.
            if (calibrationProcedureBase.CalibrationPeriodUnit != null)
            {
                dataSetProcedureBase.CalibrationPeriodUnit =
                    calibrationProcedureBase.CalibrationPeriodUnit;
            }

            if (calibrationProcedureBase.CalibrationPeriodDisplayValue.HasValue)
            {
                dataSetProcedureBase.CalibrationPeriodDisplayValue =
                    calibrationProcedureBase.CalibrationPeriodDisplayValue.Value;
            }

            if (calibrationProcedureBase.RejectIfCalibratorOverdue.HasValue)
            {
                dataSetProcedureBase.RejectIfCalibratorOverdue = calibrationProcedureBase.RejectIfCalibratorOverdue.Value;
            }

            // The caller branches in Resolve add their type-specific fields on top of this object.
            return dataSetProcedureBase;
        } 
        #endregion
    }
}
