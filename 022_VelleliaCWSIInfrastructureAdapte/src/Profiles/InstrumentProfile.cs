/*
 * Registers AutoMapper type maps that translate between the DordaLixInterface calibration model
 * and the CWSI client API entities, in both directions. ConfigureToCWSI builds the inbound maps in
 * layers: small maps for test points, check lists, error limits, I/O block states and transfer
 * functions feed the procedure maps, and those feed one map per instrument kind. The top-level
 * Result and Instrument maps then split one source instrument into a base part plus the
 * kind-specific part that matches its runtime type. ConfigureFromCWSI builds the reverse maps.
 * There the entity's base part is flattened onto the interface instrument, and a construction
 * function picks the concrete interface subtype from the kind-specific part that is set. Several
 * members are filled by value resolvers instead of direct member mapping.
 */
using AutoMapper;
using DordaLixInterface;
using Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.ValueResolvers.CI;
using Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.ValueResolvers.CWSI;
using Vellelia.CWSI.Domain.ClientApi.Entities;

namespace Vellelia.CWSI.Infrastructure.Adapter.CommonInterface.Profiles
{
    /// <summary>
    /// Instrument mapping profile. All basic map definitions should be added here.
    /// </summary>
    internal class InstrumentProfile : AbstractProfile
    {
        /// <summary>
        /// Registers the inbound maps, from DordaLixInterface types to client API entities. The
        /// first map, ProcedureBase to CalibrationProcedureBase, is what fills the
        /// CalibrationProcedureBase member of every instrument map further down. Name, SaveAsBoth
        /// and ObsoleteWorkOrderStatus are ignored, so they keep whatever the new destination
        /// object starts with. ErrorGraphScaling is set to -1 for every source, whatever the source
        /// holds. ErrorType is cast from its enum to int, so the entity stores the underlying
        /// number. Most other members only bridge spelling differences, such as WorkorderNumber to
        /// WorkOrderNumber and UserDefinedFields to FreeFields.
        /// </summary>
        protected override void ConfigureToCWSI()
        {

            // ProcedureBase => CalibrationProcedureBase 

            CreateMap<ProcedureBase, CalibrationProcedureBase>()
                .ForMember(d => d.Name, o => o.Ignore())
                .ForMember(d => d.ErrorType, o => o.MapFrom(s => (int)s.ErrorType))
                .ForMember(d => d.SaveAsBoth, o => o.Ignore())
                .ForMember(d => d.ErrorGraphScaling, o => o.MapFrom(s => -1))
                .ForMember(d => d.AsFoundCount, o => o.MapFrom(s => s.AsFoundRepeatCount))
                .ForMember(d => d.AsLeftCount, o => o.MapFrom(s => s.AsLeftRepeatCount))
                .ForMember(d => d.CalibrationPeriod, o => o.MapFrom(s => s.CalibrationPeriod))
                .ForMember(d => d.CalibrationPeriodUnit, o => o.MapFrom(s => s.CalibrationPeriodUnit))
                .ForMember(d => d.PreviousCalibrationDate, o => o.MapFrom(s => s.PreviousCalDate))
                .ForMember(d => d.CalibrationPeriodDisplayValue, o => o.MapFrom(s => s.CalibrationPeriodDisplayValue))
                .ForMember(d => d.CalibrationDueDate, o => o.MapFrom(s => s.CalibrationDueDate))
                .ForMember(d => d.BeforeNote, o => o.MapFrom(s => s.BeforeCalibrationNote))
                .ForMember(d => d.AdjustNote, o => o.MapFrom(s => s.AdjustmentNote))
                .ForMember(d => d.AfterNote, o => o.MapFrom(s => s.AfterCalibrationNote))
                .ForMember(d => d.FreeFields, o => o.MapFrom(s => s.UserDefinedFields))
                .ForMember(d => d.WorkOrderNumber, o => o.MapFrom(s => s.WorkorderNumber))
                .ForMember(d => d.WorkOrderStartDate, o => o.MapFrom(s => s.WorkorderStartDate))
                .ForMember(d => d.WorkOrderEndDate, o => o.MapFrom(s => s.WorkorderEndDate))
                .ForMember(d => d.RecommendedReferences, o => o.MapFrom(s => s.RecommendedReferences))
                .ForMember(d => d.RejectIfCalibratorOverdue, o => o.MapFrom(s => s.RejectIfCalibratorOverdue))
                .ForMember(d => d.ObsoleteWorkOrderStatus, o => o.Ignore());
            // Copies a single test point member for member. The NominalTestPointCollectionResolver
            // members of the procedure maps below take whole test point collections, and the
            // reverse NominalTestPoint to TestPoint map mirrors this one.
            CreateMap<TestPoint, NominalTestPoint>()
                .ForMember(d => d.Value, o => o.MapFrom(s => s.Value))
                .ForMember(d => d.MaxDeviation, o => o.MapFrom(s => s.MaxDeviation))
                .ForMember(d => d.Remark, o => o.MapFrom(s => s.Remark));
            // Both sides are named CheckListItem, so the full namespaces keep the source and
            // destination types apart. This map is what the Items member of the group map below
            // uses for each element.
            CreateMap<DordaLixInterface.CheckListItem, Vellelia.CWSI.Domain.ClientApi.Entities.CheckListItem>()
                .ForMember(d => d.Id, o => o.MapFrom(s => s.Id))
                .ForMember(d => d.Description, o => o.MapFrom(s => s.Description));
            // CheckListItems becomes Items, and each element goes through the CheckListItem map
            // above. The Groups member of the check list procedure map relies on this map.
            CreateMap<CheckListGroup, CheckListItemGroup>()
                .ForMember(d => d.Name, o => o.MapFrom(s => s.Name))
                .ForMember(d => d.Items, o => o.MapFrom(s => s.CheckListItems));
            // Each limit on the interface side is an object that wraps a number, and only its
            // Reading is copied, so the entity holds plain numbers. RejectIfConstant is renamed
            // RejectIfBase on the entity side. ErrorResolution is stored as the underlying int of
            // its enum. The reverse map wraps those numbers back into new Value objects.
            CreateMap<DordaLixInterface.ErrorLimit, Vellelia.CWSI.Domain.ClientApi.Entities.ErrorLimit>()
                .ForMember(d => d.RejectIfBase, o => o.MapFrom(s => s.RejectIfConstant.Reading))
                .ForMember(d => d.RejectIfRelative, o => o.MapFrom(s => s.RejectIfRelative.Reading))
                .ForMember(d => d.TransitionPoint, o => o.MapFrom(s => s.TransitionPoint.Reading))
                .ForMember(d => d.Resolution, o => o.MapFrom(s => (int)s.ErrorResolution));
            // Copies the position, device, function and user-defined field data common to every
            // instrument kind. Two names change on the way: ChannelName becomes
            // FunctionAbbreviation, and DatabaseKeyID becomes DatabaseId. The reverse Instrument
            // entity map undoes both renames when it flattens InstrumentBase back onto the
            // interface instrument.
            CreateMap<DordaLixInterface.Instrument, Vellelia.CWSI.Domain.ClientApi.Entities.InstrumentBase>()
                .ForMember(d => d.PositionId, o => o.MapFrom(s => s.PositionID))
                .ForMember(d => d.PositionName, o => o.MapFrom(s => s.PositionName))
                .ForMember(d => d.PositionLocation, o => o.MapFrom(s => s.PositionLocation))
                .ForMember(d => d.PositionWorkOrder, o => o.MapFrom(s => s.PositionWorkorder))
                .ForMember(d => d.DeviceId, o => o.MapFrom(s => s.DeviceID))
                .ForMember(d => d.DeviceModel, o => o.MapFrom(s => s.DeviceModel))
                .ForMember(d => d.DeviceModelManufacturer, o => o.MapFrom(s => s.DeviceModelManufacturer))
                .ForMember(d => d.DeviceSerialNumber, o => o.MapFrom(s => s.DeviceSerialNumber))
                .ForMember(d => d.FunctionName, o => o.MapFrom(s => s.FunctionName))
                .ForMember(d => d.FunctionNumber, o => o.MapFrom(s => s.FunctionNumber))
                .ForMember(d => d.FunctionAbbreviation, o => o.MapFrom(s => s.ChannelName))
                .ForMember(d => d.PositionPath, o => o.MapFrom(s => s.PositionPath))
                .ForMember(d => d.DatabaseId, o => o.MapFrom(s => s.DatabaseKeyID))
                .ForMember(d => d.SensorSerialNumber, o => o.MapFrom(s => s.SensorSerialNumber))
                .ForMember(d => d.PositionFreeFields, o => o.MapFrom(s => s.UserDefinedPositionFields))
                .ForMember(d => d.DeviceFreeFields, o => o.MapFrom(s => s.UserDefinedDeviceFields))
                .ForMember(d => d.FunctionFreeFields, o => o.MapFrom(s => s.UserDefinedFunctionFields))
                .ForMember(d => d.ResultFreeFields, o => o.MapFrom(s => s.UserDefinedResultFields));
            // IOMethod, SetState and ContactType are enums on the interface side and are stored as
            // ints. The reverse map casts them back to the enums and skips each one when the
            // entity holds no value. SetPoint and ReSetPoint only change spelling.
            CreateMap<DordaLixInterface.IOBlockState, Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockState>()
                .ForMember(d => d.Method, o => o.MapFrom(s => (int)s.IOMethod))
                .ForMember(d => d.State, o => o.MapFrom(s => (int)s.SetState))
                .ForMember(d => d.Setpoint, o => o.MapFrom(s => s.SetPoint))
                .ForMember(d => d.Resetpoint, o => o.MapFrom(s => s.ReSetPoint))
                .ForMember(d => d.ContactType, o => o.MapFrom(s => (int)s.ContactType))
                .ForMember(d => d.TriggerLevel, o => o.MapFrom(s => s.TriggerLevel))
                .ForMember(d => d.InvertOpenClose, o => o.MapFrom(s => s.InvertOpenClose));
            // No member is configured here, so every member is filled by AutoMapper's same-name
            // convention alone.
            CreateMap<DordaLixInterface.IOBlockCheckList, Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockCheckList>();
            // The transmitter procedure map fills CalibrationProcedureXmtr, while the shared
            // fields come from the ProcedureBase map. TestPointCollection is built by
            // NominalTestPointCollectionResolver, with TestPoints as the resolver's input.
            // ErrorLimits gets the whole source procedure through ErrorLimitResolver. The adjust
            // limits are unwrapped to their Reading, like the error limit map above. Four enum
            // members are cast to int: ErrorCalcSide, TestPointScalabilityMode, CalibrationMethod
            // and TransitionPointUnit.
            CreateMap<DordaLixInterface.ProcedureXmtr, CalibrationProcedureXmtr>()
                .ForMember(d => d.ErrorCalcSide, o => o.MapFrom(s => (int)s.ErrorCalcSide))
                .ForMember(d => d.TestPointsOnOutput, o => o.MapFrom(s => s.TestPointsOnOutput))
                .ForMember(d => d.TestPointScalabilityMode, o => o.MapFrom(s => (int)s.TestPointScalabilityMode))
                .ForMember(d => d.SetpointDelayTime, o => o.MapFrom(s => s.SetPointDelayTime))
                .ForMember(d => d.CalibrationMethod, o => o.MapFrom(s => (int)s.CalibrationMethod))
                .ForMember(d => d.ReqStableOutputSignal, o => o.MapFrom(s => s.RequireStableOutputSignal))
                .ForMember(d => d.TestPointCollection, o => o.ResolveUsing<NominalTestPointCollectionResolver>().FromMember(s => s.TestPoints))
                .ForMember(d => d.ErrorLimits, o => o.ResolveUsing<ErrorLimitResolver>())
                .ForMember(d => d.AdjustLimit, o => o.MapFrom(s => s.AdjustIf.Reading))
                .ForMember(d => d.DontAdjustIfLimit, o => o.MapFrom(s => s.DoNotAdjustIf.Reading))
                .ForMember(d => d.AdjustToLimit, o => o.MapFrom(s => s.AdjustTo.Reading))
                .ForMember(d => d.AsymmetricErrorLimitMultiplier, o => o.MapFrom(s => s.AsymmetricErrorLimitMultiplier))
                .ForMember(d => d.AsymmetricMultiplierSide, o => o.MapFrom(s => s.AsymmetricMultiplierSide))
                .ForMember(d => d.TransitionPointUnit, o => o.MapFrom(s => (int)s.TransitionPointUnit));
            // Here the ErrorLimitResolver type fills a member named ErrorLimit, singular. The
            // transmitter and weighing maps use the same resolver for a member named ErrorLimits.
            // Abbreviated source names are spelled out on the entity: ResetErrMult becomes
            // ResetErrorMultiplier, and ErrDirecnSet and ErrDirecnReset become the two
            // ErrorDirection members, cast from enum to int. The adjust limits are unwrapped to
            // their Reading, as in the transmitter map.
            CreateMap<DordaLixInterface.ProcedureSwitch, CalibrationProcedureSwitch>()
                .ForMember(d => d.ScanLowLimit, o => o.MapFrom(s => s.ScanLowLimit))
                .ForMember(d => d.ScanHighLimit, o => o.MapFrom(s => s.ScanHighLimit))
                .ForMember(d => d.TestRepeatCount, o => o.MapFrom(s => s.TestRepeatCount))
                .ForMember(d => d.AutoTest, o => o.MapFrom(s => s.AutoTest))
                .ForMember(d => d.PreScanning, o => o.MapFrom(s => s.Prescanning))
                .ForMember(d => d.TravelTime, o => o.MapFrom(s => s.TravelTime))
                .ForMember(d => d.FinalRampDelay, o => o.MapFrom(s => s.FinalRampDelay))
                .ForMember(d => d.ResetErrorMultiplier, o => o.MapFrom(s => s.ResetErrMult))
                .ForMember(d => d.ErrorDirectionSet, o => o.MapFrom(s => (int)s.ErrDirecnSet))
                .ForMember(d => d.ErrorDirectionReset, o => o.MapFrom(s => (int)s.ErrDirecnReset))
                .ForMember(d => d.ErrorLimit, o => o.ResolveUsing<ErrorLimitResolver>())
                .ForMember(d => d.AdjustLimit, o => o.MapFrom(s => s.AdjustIf.Reading))
                .ForMember(d => d.DontAdjustIfLimit, o => o.MapFrom(s => s.DoNotAdjustIf.Reading))
                .ForMember(d => d.AdjustToLimit, o => o.MapFrom(s => s.AdjustTo.Reading));
            // Groups goes through the CheckListGroup map, and that map's items go through the
            // CheckListItem map, so a procedure with two groups of three items yields two
            // CheckListItemGroup objects of three items each. RequireResultsNote is an enum stored
            // as int under the shorter name RequireResultNote.
            CreateMap<DordaLixInterface.ProcedureCheckList, CalibrationProcedureCheckList>()
                .ForMember(d => d.Groups, o => o.MapFrom(s => s.CheckListGroups))
                .ForMember(d => d.Description, o => o.MapFrom(s => s.Description))
                .ForMember(d => d.RequireResultNote, o => o.MapFrom(s => (int)s.RequireResultsNote));
            // Four test point collections each pass through NominalTestPointCollectionResolver,
            // each taking its own source member as input: eccentricity, minimum weight,
            // repeatability and weighing. ErrorLimits uses ErrorLimitResolver with the whole
            // procedure, as in the transmitter map. ObsoleteFormatAccordingToDEValue is ignored,
            // so it keeps the destination's initial value. Every enum member (AccuracyClass, the
            // uncertainty modes, MassMode, ErrorCalcSide and TestPointScalabilityMode) is stored
            // as int.
            CreateMap<DordaLixInterface.ProcedureWeighing, CalibrationProcedureWeighing>()
                .ForMember(d => d.AccuracyClass, o => o.MapFrom(s => (int)s.AccuracyClass))
                .ForMember(d => d.EccentricityTestPoints, o => o.ResolveUsing<NominalTestPointCollectionResolver>().FromMember(s => s.EccentricityTestPoints))
                .ForMember(d => d.EccentricityUncertaintyMode, o => o.MapFrom(s => (int)s.EccentricityUncertaintyMode))
                .ForMember(d => d.ErrorCalcSide, o => o.MapFrom(s => (int)s.ErrorCalcSide))
                .ForMember(d => d.ErrorLimits, o => o.ResolveUsing<ErrorLimitResolver>())
                .ForMember(d => d.ObsoleteFormatAccordingToDEValue, o => o.Ignore())
                .ForMember(d => d.HysteresisInUncertainty, o => o.MapFrom(s => s.HysteresisInUncertainty))
                .ForMember(d => d.MassMode, o => o.MapFrom(s => (int)s.MassMode))
                .ForMember(d => d.MinimumWeightKValue, o => o.MapFrom(s => s.MinimumWeightKValue))
                .ForMember(d => d.MinimumWeightTestPoints, o => o.ResolveUsing<NominalTestPointCollectionResolver>().FromMember(s => s.MinimumWeightTestPoints))
                .ForMember(d => d.MinimumWeightUncertError, o => o.MapFrom(s => s.MinimumWeightUncertError))
                .ForMember(d => d.NoLoadUncertaintyFormula, o => o.MapFrom(s => (int)s.NoLoadUncertaintyFormula))
                .ForMember(d => d.RepeatabilityStdDevError, o => o.MapFrom(s => s.RepeatabilityStdDevError))
                .ForMember(d => d.RepeatabilityTestPoints, o => o.ResolveUsing<NominalTestPointCollectionResolver>().FromMember(s => s.RepeatabilityTestPoints))
                .ForMember(d => d.ServiceErrors, o => o.MapFrom(s => s.ServiceErrors))
                .ForMember(d => d.TestPointScalabilityMode, o => o.MapFrom(s => (int)s.TestPointScalabilityMode))
                .ForMember(d => d.TestPointsOnOutput, o => o.MapFrom(s => s.TestPointsOnOutput))
                .ForMember(d => d.UncertaintyAtNoLoadPointMode, o => o.MapFrom(s => (int)s.UncertaintyAtNoLoadPointMode))
                .ForMember(d => d.USP41Repeatability, o => o.MapFrom(s => s.USP41Repeatability))
                .ForMember(d => d.USP41RepeatabilityAccuracyLimit, o => o.MapFrom(s => s.USP41RepeatabilityAccuracyLimit))
                .ForMember(d => d.USP41STDReplacementFactor, o => o.MapFrom(s => s.USP41STDReplacementFactor))
                .ForMember(d => d.WeighingTestPoints, o => o.ResolveUsing<NominalTestPointCollectionResolver>().FromMember(s => s.WeighingTestPoints));
            // Maps one input/output pair of a user-defined transfer function. The Points member of
            // the transfer function map below uses this map for each element.
            CreateMap<DordaLixInterface.TransferPoint, UserDefinedTransferFunctionPoint>()
                .ForMember(d => d.Input, o => o.MapFrom(s => s.Input))
                .ForMember(d => d.Output, o => o.MapFrom(s => s.Output));
            // Converts a free transfer function into the entity form. DatabaseId is ignored, so it
            // is not taken from the source here. TransferPoints becomes Points through the
            // TransferPoint map above.
            CreateMap<DordaLixInterface.TransferFunctionFree, UserDefinedTransferFunction>()
                .ForMember(d => d.Name, o => o.MapFrom(s => s.Name))
                .ForMember(d => d.DatabaseId, o => o.Ignore())
                .ForMember(d => d.Points, o => o.MapFrom(s => s.TransferPoints))
                .ForMember(d => d.InterpolationMode, o => o.MapFrom(s => s.InterpolationMode));
            // Copies the three scale-division values of one partial weighing range. The reverse
            // map copies each one only when the entity's nullable value is set.
            CreateMap<DordaLixInterface.PartialWeighingRange, Vellelia.CWSI.Domain.ClientApi.Entities.PartialWeighingRange>()
                .ForMember(d => d.ActualScaleDivision, o => o.MapFrom(s => s.ActualScaleDivision))
                .ForMember(d => d.ScaleDivisionRange, o => o.MapFrom(s => s.ScaleDivisionRange))
                .ForMember(d => d.VerificationScaleDivision, o => o.MapFrom(s => s.VerificationScaleDivision));
            // Input uses IOBlockResolver with its default construction. Output uses a separate
            // IOBlockResolver instance built with false. The transfer function is split across two
            // members by its runtime type. A TransferFunctionFixed puts its Function value into
            // TransferFunction and leaves UserDefinedTransferFunction unset. A
            // TransferFunctionFree gives TransferFunction null and goes through the free transfer
            // function map into UserDefinedTransferFunction. CalibrationProcedure feeds both
            // procedure members: the ProcedureBase map fills the shared fields and the
            // ProcedureXmtr map fills the transmitter fields.
            CreateMap<DordaLixInterface.InstrumentXmtr, Vellelia.CWSI.Domain.ClientApi.Entities.InstrumentXmtr>()
                .ForMember(d => d.Input, o => o.ResolveUsing<IOBlockResolver>())
                .ForMember(d => d.Output, o => o.ResolveUsing(new IOBlockResolver(false)))
                .ForMember(d => d.Supply, o => o.ResolveUsing<SupplyResolver>())
                .ForMember(d => d.TransferFunction, o => o.MapFrom(s => s.TransferFunction is DordaLixInterface.TransferFunctionFixed ? (int?)((DordaLixInterface.TransferFunctionFixed)s.TransferFunction).Function : null))
                .ForMember(d => d.UserDefinedTransferFunction, o => o.MapFrom(s => s.TransferFunction as DordaLixInterface.TransferFunctionFree))
                .ForMember(d => d.CalibrationProcedureBase, o => o.MapFrom(s => s.CalibrationProcedure))
                .ForMember(d => d.CalibrationProcedureXmtr, o => o.MapFrom(s => s.CalibrationProcedure));
            // Input and Supply come from resolvers, as in the transmitter map. Output, by
            // contrast, is mapped directly by type from the source's Output member. The
            // calibration procedure is split into base and switch parts, like the other instrument
            // kinds.
            CreateMap<DordaLixInterface.InstrumentSwitch, Vellelia.CWSI.Domain.ClientApi.Entities.InstrumentSwitch>()
                .ForMember(d => d.Input, o => o.ResolveUsing<IOBlockResolver>())
                .ForMember(d => d.Output, o => o.MapFrom(s => s.Output))
                .ForMember(d => d.Supply, o => o.ResolveUsing<SupplyResolver>())
                .ForMember(d => d.CalibrationProcedureBase, o => o.MapFrom(s => s.CalibrationProcedure))
                .ForMember(d => d.CalibrationProcedureSwitch, o => o.MapFrom(s => s.CalibrationProcedure));
            // Input here is mapped by type directly from the source member, not through
            // IOBlockResolver. The procedure is split into base and check list parts.
            CreateMap<DordaLixInterface.InstrumentCheckList, Vellelia.CWSI.Domain.ClientApi.Entities.InstrumentCheckList>()
                .ForMember(d => d.Input, o => o.MapFrom(s => s.Input))
                .ForMember(d => d.CalibrationProcedureBase, o => o.MapFrom(s => s.CalibrationProcedure))
                .ForMember(d => d.CalibrationProcedureCheckList, o => o.MapFrom(s => s.CalibrationProcedure));
            // Input uses an IOBlockResolver built with false, the same construction the
            // transmitter map uses for Output. PartialWeighingRanges goes through the
            // PartialWeighingRange map for each element.
            CreateMap<DordaLixInterface.InstrumentWeighing, Vellelia.CWSI.Domain.ClientApi.Entities.InstrumentWeighing>()
                .ForMember(d => d.CalibrationProcedureBase, o => o.MapFrom(s => s.CalibrationProcedure))
                .ForMember(d => d.CalibrationProcedureWeighing, o => o.MapFrom(s => s.CalibrationProcedure))
                .ForMember(d => d.Input, o => o.ResolveUsing(new IOBlockResolver(false)))
                .ForMember(d => d.PartialWeighingRanges, o => o.MapFrom(s => s.PartialWeighingRanges));

            // Turns a result into an entity instrument whose parts sit side by side.
            // InstrumentBase always comes from the result's Instrument through the shared base
            // map. Each kind-specific member gets the instrument through an as cast. For example,
            // a result holding an InstrumentSwitch gives null sources to the Xmtr, CheckList and
            // Weighing members, and only InstrumentSwitch is mapped from a real object.
            // InstrumentId is ignored and keeps the destination's initial value.
            CreateMap<DordaLixInterface.Result, Vellelia.CWSI.Domain.ClientApi.Entities.Instrument>()
                .ForMember(d => d.InstrumentId, o => o.Ignore())
                .ForMember(d => d.InstrumentBase, o => o.MapFrom(s => s.Instrument))
                .ForMember(d => d.InstrumentXmtr, o => o.MapFrom(s => s.Instrument as DordaLixInterface.InstrumentXmtr))
                .ForMember(d => d.InstrumentSwitch, o => o.MapFrom(s => s.Instrument as DordaLixInterface.InstrumentSwitch))
                .ForMember(d => d.InstrumentCheckList, o => o.MapFrom(s => s.Instrument as DordaLixInterface.InstrumentCheckList))
                .ForMember(d => d.InstrumentWeighing, o => o.MapFrom(s => s.Instrument as DordaLixInterface.InstrumentWeighing));

            // Same layout as the Result map, except that the source is the interface instrument
            // itself, with no result around it. InstrumentBase is mapped from the whole object,
            // and each kind-specific member again depends on an as cast against its runtime type.
            CreateMap<DordaLixInterface.Instrument, Vellelia.CWSI.Domain.ClientApi.Entities.Instrument>()
                .ForMember(d => d.InstrumentId, o => o.Ignore())
                .ForMember(d => d.InstrumentBase, o => o.MapFrom(s => s))
                .ForMember(d => d.InstrumentXmtr, o => o.MapFrom(s => s as DordaLixInterface.InstrumentXmtr))
                .ForMember(d => d.InstrumentSwitch, o => o.MapFrom(s => s as DordaLixInterface.InstrumentSwitch))
                .ForMember(d => d.InstrumentCheckList, o => o.MapFrom(s => s as DordaLixInterface.InstrumentCheckList))
                .ForMember(d => d.InstrumentWeighing, o => o.MapFrom(s => s as DordaLixInterface.InstrumentWeighing));
        }

        /// <summary>
        /// Registers the outbound maps, from client API entities back to DordaLixInterface types.
        /// The entity's separate base and kind-specific parts are recombined into one interface
        /// object.
        /// </summary>
        protected override void ConfigureFromCWSI()
        {
            // Mirrors the inbound TestPoint map member for member.
            CreateMap<NominalTestPoint, TestPoint>()
                .ForMember(d => d.Value, o => o.MapFrom(s => s.Value))
                .ForMember(d => d.MaxDeviation, o => o.MapFrom(s => s.MaxDeviation))
                .ForMember(d => d.Remark, o => o.MapFrom(s => s.Remark));

            // Each enum member has two ForMember calls on the same destination: one sets a
            // condition and the other the value. The cast therefore runs only when the nullable
            // int has a value. For example, an entity with Method null leaves IOMethod at whatever
            // the newly built IOBlockState holds, instead of failing on .Value. Setpoint,
            // Resetpoint, TriggerLevel and InvertOpenClose are copied with no guard.
            CreateMap<Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockState, DordaLixInterface.IOBlockState>()
                .ForMember(d => d.IOMethod, o => o.Condition(s => s.Method.HasValue))
                .ForMember(d => d.IOMethod, o => o.MapFrom(s => (IOMethods)s.Method.Value))
                .ForMember(d => d.SetState, o => o.Condition(s => s.State.HasValue))
                .ForMember(d => d.SetState, o => o.MapFrom(s => (DordaLixInterface.IOBlockState.States)s.State.Value))
                .ForMember(d => d.SetPoint, o => o.MapFrom(s => s.Setpoint))
                .ForMember(d => d.ReSetPoint, o => o.MapFrom(s => s.Resetpoint))
                .ForMember(d => d.ContactType, o => o.Condition(s => s.ContactType.HasValue))
                .ForMember(d => d.ContactType, o => o.MapFrom(s => (ContactTypes)s.ContactType.Value))
                .ForMember(d => d.TriggerLevel, o => o.MapFrom(s => s.TriggerLevel))
                .ForMember(d => d.InvertOpenClose, o => o.MapFrom(s => s.InvertOpenClose));

            // IOMethod is forced to IOMethods.Keyed whatever the entity contains. The remaining
            // members follow the same-name convention.
            CreateMap<Vellelia.CWSI.Domain.ClientApi.Entities.IOBlockCheckList, DordaLixInterface.IOBlockCheckList>()
                .ForMember(d => d.IOMethod, o => o.MapFrom(s => IOMethods.Keyed));

            // Mirrors the inbound CheckListItem map. The namespaces tell the two same-named types
            // apart.
            CreateMap<Vellelia.CWSI.Domain.ClientApi.Entities.CheckListItem, DordaLixInterface.CheckListItem>()
                .ForMember(d => d.Id, o => o.MapFrom(s => s.Id))
                .ForMember(d => d.Description, o => o.MapFrom(s => s.Description));
            // Items become CheckListItems, each through the CheckListItem map above, the reverse
            // of the inbound group map.
            CreateMap<Vellelia.CWSI.Domain.ClientApi.Entities.CheckListItemGroup, CheckListGroup>()
                .ForMember(d => d.CheckListItems, o => o.MapFrom(s => s.Items))
                .ForMember(d => d.Name, o => o.MapFrom(s => s.Name));
            // Each nullable number is wrapped in a new Value only when it has a value. For
            // example, an entity with RejectIfBase set and TransitionPoint null produces a
            // RejectIfConstant object and leaves TransitionPoint as the new ErrorLimit holds it.
            // Resolution is cast to ValueResolution under the same HasValue guard.
            CreateMap<Vellelia.CWSI.Domain.ClientApi.Entities.ErrorLimit, DordaLixInterface.ErrorLimit>()
                .ForMember(d => d.RejectIfConstant, o => o.Condition(s => s.RejectIfBase.HasValue))
                .ForMember(d => d.RejectIfConstant, o => o.MapFrom(s => new DordaLixInterface.Value(s.RejectIfBase.Value)))
                .ForMember(d => d.RejectIfRelative, o => o.Condition(s => s.RejectIfRelative.HasValue))
                .ForMember(d => d.RejectIfRelative, o => o.MapFrom(s => new DordaLixInterface.Value(s.RejectIfRelative.Value)))
                .ForMember(d => d.TransitionPoint, o => o.Condition(s => s.TransitionPoint.HasValue))
                .ForMember(d => d.TransitionPoint, o => o.MapFrom(s => new DordaLixInterface.Value(s.TransitionPoint.Value)))
                .ForMember(d => d.ErrorResolution, o => o.Condition(s => s.Resolution.HasValue))
                .ForMember(d => d.ErrorResolution, o => o.MapFrom(s => (ValueResolution)s.Resolution));
            // Each scale division value is copied only when it has a value. Otherwise that member
            // keeps the new destination's own value.
            CreateMap<Vellelia.CWSI.Domain.ClientApi.Entities.PartialWeighingRange, DordaLixInterface.PartialWeighingRange>()
                .ForMember(d => d.ActualScaleDivision, o => o.Condition(s => s.ActualScaleDivision.HasValue))
                .ForMember(d => d.ActualScaleDivision, o => o.MapFrom(s => s.ActualScaleDivision))
                .ForMember(d => d.ScaleDivisionRange, o => o.Condition(s => s.ScaleDivisionRange.HasValue))
                .ForMember(d => d.ScaleDivisionRange, o => o.MapFrom(s => s.ScaleDivisionRange))
                .ForMember(d => d.VerificationScaleDivision, o => o.Condition(s => s.VerificationScaleDivision.HasValue))
                .ForMember(d => d.VerificationScaleDivision, o => o.MapFrom(s => s.VerificationScaleDivision));
            // Flattens the entity's InstrumentBase part onto the interface instrument, undoing the
            // renames of the inbound base map, such as FunctionAbbreviation back to ChannelName.
            // PositionPathSeparator is ignored, so it is never set from the entity. Every member
            // reads through InstrumentBase.
            CreateMap<Vellelia.CWSI.Domain.ClientApi.Entities.Instrument, DordaLixInterface.Instrument>()
                .ForMember(d => d.PositionID, o => o.MapFrom(s => s.InstrumentBase.PositionId))
                .ForMember(d => d.PositionName, o => o.MapFrom(s => s.InstrumentBase.PositionName))
                .ForMember(d => d.PositionLocation, o => o.MapFrom(s => s.InstrumentBase.PositionLocation))
                .ForMember(d => d.PositionWorkorder, o => o.MapFrom(s => s.InstrumentBase.PositionWorkOrder))
                .ForMember(d => d.DeviceID, o => o.MapFrom(s => s.InstrumentBase.DeviceId))
                .ForMember(d => d.DeviceModel, o => o.MapFrom(s => s.InstrumentBase.DeviceModel))
                .ForMember(d => d.DeviceModelManufacturer, o => o.MapFrom(s => s.InstrumentBase.DeviceModelManufacturer))
                .ForMember(d => d.DeviceSerialNumber, o => o.MapFrom(s => s.InstrumentBase.DeviceSerialNumber))
                .ForMember(d => d.FunctionName, o => o.MapFrom(s => s.InstrumentBase.FunctionName))
                .ForMember(d => d.FunctionNumber, o => o.MapFrom(s => s.InstrumentBase.FunctionNumber))
                .ForMember(d => d.ChannelName, o => o.MapFrom(s => s.InstrumentBase.FunctionAbbreviation))
                .ForMember(d => d.PositionPath, o => o.MapFrom(s => s.InstrumentBase.PositionPath))
                .ForMember(d => d.DatabaseKeyID, o => o.MapFrom(s => s.InstrumentBase.DatabaseId))
                .ForMember(d => d.SensorSerialNumber, o => o.MapFrom(s => s.InstrumentBase.SensorSerialNumber))
                .ForMember(d => d.UserDefinedPositionFields, o => o.MapFrom(s => s.InstrumentBase.PositionFreeFields))
                .ForMember(d => d.UserDefinedDeviceFields, o => o.MapFrom(s => s.InstrumentBase.DeviceFreeFields))
                .ForMember(d => d.UserDefinedFunctionFields, o => o.MapFrom(s => s.InstrumentBase.FunctionFreeFields))
                .ForMember(d => d.UserDefinedResultFields, o => o.MapFrom(s => s.InstrumentBase.ResultFreeFields))
                .ForMember(d => d.PositionPathSeparator, o => o.Ignore());
            // IncludeBase brings the base Instrument member configuration into this map, so
            // mapping to InstrumentXmtr also flattens InstrumentBase. Input and Output use
            // IOBlockSpanBaseResolver, default and false-built instances, which mirrors the
            // IOBlockResolver pair used inbound. Every resolver here takes the InstrumentXmtr part
            // as its input. CalibrationProcedureResolver and TransferFunctionResolver rebuild the
            // procedure and transfer function from that part.
            CreateMap<Vellelia.CWSI.Domain.ClientApi.Entities.Instrument, DordaLixInterface.InstrumentXmtr>().IncludeBase<Vellelia.CWSI.Domain.ClientApi.Entities.Instrument, DordaLixInterface.Instrument>()
                .ForMember(d => d.Input, o => o.ResolveUsing<IOBlockSpanBaseResolver>().FromMember(s => s.InstrumentXmtr))
                .ForMember(d => d.Output, o => o.ResolveUsing(new IOBlockSpanBaseResolver(false)).FromMember(s => s.InstrumentXmtr))
                .ForMember(d => d.CalibrationProcedure, o => o.ResolveUsing<CalibrationProcedureResolver>().FromMember(s => s.InstrumentXmtr))
                .ForMember(d => d.TransferFunction, o => o.ResolveUsing<TransferFunctionResolver>().FromMember(s => s.InstrumentXmtr));
            // Also includes the base member configuration. Input goes through
            // IOBlockSpanBaseResolver from the switch part. Output is mapped by type from
            // InstrumentSwitch.Output, matching the direct mapping used inbound.
            CreateMap<Vellelia.CWSI.Domain.ClientApi.Entities.Instrument, DordaLixInterface.InstrumentSwitch>().IncludeBase<Vellelia.CWSI.Domain.ClientApi.Entities.Instrument, DordaLixInterface.Instrument>()
                .ForMember(d => d.Input, o => o.ResolveUsing<IOBlockSpanBaseResolver>().FromMember(s => s.InstrumentSwitch))
                .ForMember(d => d.Output, o => o.MapFrom(s => s.InstrumentSwitch.Output))
                .ForMember(d => d.CalibrationProcedure, o => o.ResolveUsing<CalibrationProcedureResolver>().FromMember(s => s.InstrumentSwitch));
            // Also includes the base member configuration. Input is mapped by type from the check
            // list part. The procedure is rebuilt by CalibrationProcedureResolver from that part.
            CreateMap<Vellelia.CWSI.Domain.ClientApi.Entities.Instrument, DordaLixInterface.InstrumentCheckList>().IncludeBase<Vellelia.CWSI.Domain.ClientApi.Entities.Instrument, DordaLixInterface.Instrument>()
                .ForMember(d => d.Input, o => o.MapFrom(s => s.InstrumentCheckList.Input))
                .ForMember(d => d.CalibrationProcedure, o => o.ResolveUsing<CalibrationProcedureResolver>().FromMember(s => s.InstrumentCheckList));
            // Also includes the base member configuration. The condition on PartialWeighingRanges
            // keeps the mapper from reading through a null InstrumentWeighing, in which case the
            // member is left as constructed. Input uses a false-built IOBlockSpanBaseResolver,
            // matching the false-built IOBlockResolver the inbound weighing map uses.
            CreateMap<Vellelia.CWSI.Domain.ClientApi.Entities.Instrument, DordaLixInterface.InstrumentWeighing>().IncludeBase<Vellelia.CWSI.Domain.ClientApi.Entities.Instrument, DordaLixInterface.Instrument>()
                .ForMember(d => d.PartialWeighingRanges, o => o.Condition(s => s.InstrumentWeighing != null))
                .ForMember(d => d.PartialWeighingRanges, o => o.MapFrom(s => s.InstrumentWeighing.PartialWeighingRanges))
                .ForMember(d => d.Input, o => o.ResolveUsing(new IOBlockSpanBaseResolver(false)).FromMember(s => s.InstrumentWeighing))
                .ForMember(d => d.CalibrationProcedure, o => o.ResolveUsing<CalibrationProcedureResolver>().FromMember(s => s.InstrumentWeighing));

            // Chooses which concrete interface instrument to build, so a caller can map to the
            // base Instrument type and still get the right subtype.
            CreateMap<Vellelia.CWSI.Domain.ClientApi.Entities.Instrument, DordaLixInterface.Instrument>()
                .ConstructUsing((ResolutionContext context) =>
                {
                    // The as cast gives null when the source is not an entity Instrument, and the
                    // null check that follows then makes the result null.
                    var source = context.SourceValue as Vellelia.CWSI.Domain.ClientApi.Entities.Instrument;
                    // With no base part there is nothing to flatten, so no interface object is
                    // built at all.
                    if (source?.InstrumentBase == null)
                    {
                        // Returning null here makes the whole mapping result null, not an empty
                        // instrument.
                        return null;
                    }
                    // The checks run in a fixed order: Xmtr, then Switch, then CheckList, then
                    // Weighing. If an entity had both InstrumentSwitch and InstrumentWeighing set,
                    // the order would make it an InstrumentSwitch and the weighing part would be
                    // dropped.
                    if (source.InstrumentXmtr != null)
                    {
                        // Runs the Instrument to InstrumentXmtr map. Through IncludeBase, that map
                        // fills the shared base fields as well as the transmitter members.
                        return context.Engine.Map<DordaLixInterface.InstrumentXmtr>(source);
                    }
                    // Reached only when the transmitter part is null.
                    if (source.InstrumentSwitch != null)
                    {
                        // The switch map fills the base fields and the switch members in one pass,
                        // through IncludeBase.
                        return context.Engine.Map<DordaLixInterface.InstrumentSwitch>(source);
                    }
                    // Reached only when neither the transmitter part nor the switch part is set.
                    if (source.InstrumentCheckList != null)
                    {
                        // The check list map fills the base fields and the check list members in
                        // one pass.
                        return context.Engine.Map<DordaLixInterface.InstrumentCheckList>(source);
                    }
                    // Reached only when the other three kind-specific parts are null.
                    if (source.InstrumentWeighing != null)
                    {
                        // The weighing map's conditional PartialWeighingRanges member is always
                        // satisfied on this path, because the weighing part was just checked as
                        // set.
                        return context.Engine.Map<DordaLixInterface.InstrumentWeighing>(source);
                    }
                    // An entity with only InstrumentBase set, and no kind-specific part, maps to
                    // null, not to a plain base Instrument.
                    return null;
                });
        }
    }
}
