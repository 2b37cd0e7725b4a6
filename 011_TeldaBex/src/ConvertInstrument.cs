/*
 * Builds a DordaLixInterface instrument object from a ValtaRa calibration procedure. It first
 * rejects procedures whose ranges or error limits cannot be used, throwing CommunicationException
 * with a ComStatus code. It then picks one of four instrument kinds from the function type and
 * copies the shared identification fields. Finally it fills the calibration procedure, I/O blocks
 * and, for transmitters, the transfer function of that kind. Per-field translation is left to
 * helpers of the same partial class, such as GetProcedureBaseFields, GetIOBlock,
 * GetValueResolution and GetErrorType, which each branch calls on the same calnProc.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using ValtaRa;
using ValleRo;
using DordaLixInterface;
using TalbedexLang;
using Value = DordaLixInterface.Value;
using Constants = ValtaRa.Constants;
using IOBlockPressure = DordaLixInterface.IOBlockPressure;
using IOBlockState = DordaLixInterface.IOBlockState;
using IOBlockMass = DordaLixInterface.IOBlockMass;
using IOBlockCheckList = DordaLixInterface.IOBlockCheckList;
using IOBlockElectrical = DordaLixInterface.IOBlockElectrical;
using IOBlockDigital = DordaLixInterface.IOBlockDigital;
using ResultPointXmtr = ValtaRa.ResultPointXmtr;

namespace TeldaBex
{
    internal static partial class ConvertInstrument
    {
        /// <summary>
        /// Returns a fully populated instrument, or throws CommunicationException when the
        /// procedure is rejected; it never returns null. The concrete subclass of calnProc must
        /// match its function type, because the branches cast calnProc to CalnProcedureXmtr,
        /// CalnProcedureSwitch, CalnProcedureScale or CalnProcedureCheckList, and a mismatch throws
        /// InvalidCastException.
        /// </summary>
        internal static DordaLixInterface.Instrument ConvCalnProcToInstrument(IInstrumentServices instrumentServices, ValtaRa.CalnProcedure calnProc)
        {
            // Check lists skip every range and error-limit check below, since they carry no
            // measured span. These checks run before the instrument is built, so a rejected
            // procedure produces no partial object.
            if (!calnProc.InstruFunction.IsCheckList())
            {
                // A missing input block is not an error at this point; only a present one is
                // checked.
                if (calnProc.InstruFunction.Input != null)
                {
                    // Only equal endpoints are rejected here. For example, a range of 0 to 0
                    // throws, while 0 to 100 passes.
                    if (calnProc.InstruFunction.Input.Range.Low == calnProc.InstruFunction.Input.Range.High)
                    {
                        // NOTSUPPORTED tells the caller that the procedure cannot be converted, as
                        // opposed to a transfer failure. The message text is looked up through
                        // LangMan by key.
                        throw new CommunicationException(LangMan.GetuniversalText("INPUTRANGEZERO",
                          "Input range must be greater than zero."), ComStatus.NOTSUPPORTED);
                    }
                }

                // The output side gets the same equal-endpoint check as the input side, and
                // likewise only when an output block exists.
                if (calnProc.InstruFunction.Output != null)
                {
                    if (calnProc.InstruFunction.Output.Range.Low == calnProc.InstruFunction.Output.Range.High)
                    {
                        throw new CommunicationException(LangMan.GetuniversalText("OUTPUTRANGEZERO",
                          "Output range must be greater than zero."), ComStatus.NOTSUPPORTED);
                    }
                }

                // Scales are exempt from this error-limit check because the weighing branch builds
                // its own ten-entry limit table from ScaleErrorLimits instead of using ErrLimits.
                if (!Helpers.IsErrorLimitPositiveEverywhere(calnProc.ErrLimits) && !calnProc.InstruFunction.IsScale())
                {
                    throw new CommunicationException(LangMan.GetuniversalText("REJECTERRZERO",
                      "Reject if Error must be greater than zero."), ComStatus.NOTSUPPORTED);
                }
            }

            // Declared as the base type so the shared position and device fields below can be set
            // once for all kinds before the kind-specific branches run.
            DordaLixInterface.Instrument instrument;

            // The tests run in a fixed order: switch, then scale, then check list. Any function
            // type that matches none of them becomes a transmitter, so new function kinds fall
            // into the transmitter path unless a test is added here.
            if (calnProc.InstruFunction.IsSwitch())
            {
                instrument = new InstrumentSwitch();
            }
            else if (calnProc.InstruFunction.IsScale())
            {
                instrument = new InstrumentWeighing();
            }
            else if (calnProc.InstruFunction.IsCheckList())
            {
                instrument = new InstrumentCheckList();
            }
            else
            {
                instrument = new InstrumentXmtr();
            }

            // The identification fields are copied one to one from the instrument function and are
            // the same for every instrument kind.
            instrument.PositionID = calnProc.InstruFunction.PositionID;
            instrument.PositionName = calnProc.InstruFunction.PositionName;
            instrument.PositionWorkorder = calnProc.InstruFunction.PositionWorkorder;
            instrument.PositionLocation = calnProc.InstruFunction.PositionLocation;
            // PositionPath is filled from PositionPlant, which is the plant hierarchy of the
            // position.
            instrument.PositionPath = calnProc.InstruFunction.PositionPlant;
            // The separator comes from the function's AppSettings rather than from the procedure,
            // so the same path string is split with the application-wide plant separator.
            instrument.PositionPathSeparator = calnProc.InstruFunction.AppSettings.PlantSeparator;
            instrument.DeviceID = calnProc.InstruFunction.DeviceID;
            instrument.DeviceSerialNumber = calnProc.InstruFunction.DeviceSerialNumber;
            instrument.DeviceModel = calnProc.InstruFunction.DeviceModel;
            instrument.DeviceModelManufacturer = calnProc.InstruFunction.DeviceModelManufacturer;
            instrument.FunctionName = calnProc.InstruFunction.Name;
            // FunctionNumber takes the channel number, and ChannelName on the next line takes the
            // abbreviation.
            instrument.FunctionNumber = calnProc.InstruFunction.ChannelNumber;
            instrument.ChannelName = calnProc.InstruFunction.Abbrn;
            instrument.SensorSerialNumber = calnProc.InstruFunction.DeviceSensorSerialNumber;

            // Exactly one of these type tests matches, because the instance was created as one
            // concrete kind above.
            if (instrument is InstrumentXmtr)
            {
                var inst = (InstrumentXmtr)instrument;
                // The fields common to every procedure kind are filled first; each branch then
                // adds its own fields on top of the same CalibrationProcedure object.
                GetProcedureBaseFields(instrumentServices, inst.CalibrationProcedure, calnProc);
                // Each ErrLimits value is converted to double and wrapped in a Value. Both the
                // constant and the relative reject limits are carried over, and the consumer
                // decides which one applies.
                inst.CalibrationProcedure.RejectIfConstant = new Value((double)calnProc.ErrLimits.RejectIfConstant);
                inst.CalibrationProcedure.RejectIfRelative = new Value((double)calnProc.ErrLimits.RejectIfRelative);
                inst.CalibrationProcedure.AdjustIf = new Value((double)calnProc.ErrLimits.AdjustIf);
                inst.CalibrationProcedure.DoNotAdjustIf = new Value((double)calnProc.ErrLimits.DoNotAdjustIf);
                inst.CalibrationProcedure.AdjustTo = new Value((double)calnProc.ErrLimits.AdjustTo);
                // The resolution is translated by GetValueResolution rather than copied, so the
                // target receives its own resolution representation.
                inst.CalibrationProcedure.ErrorResolution = GetValueResolution(calnProc.ErrLimits.Resolution);
                // The transmitter delay is stored in seconds; for example, a delay of 2.5 s
                // becomes 2.5. The switch branch stores its times in milliseconds instead.
                inst.CalibrationProcedure.SetPointDelayTime = ((CalnProcedureXmtr)calnProc).DelayTime.Value.TotalSeconds;
                // The scalability mode has to be set before the points are chosen, because the
                // branches below compare against it to decide whether ToStd is called.
                inst.CalibrationProcedure.TestPointScalabilityMode = GetTestPointScalabilityMode(((CalnProcedureXmtr)calnProc).Scalability);

                CalnPointsList calnPoints;

                // CalnPointsRef equal to Primary means the points are stated against the input.
                // Any other value is treated as the output. ToStd always receives the range of the
                // side the points refer to.
                if (((CalnProcedureXmtr)calnProc).CalnPointsRef == ValtaRa.Constants.EntityRoles.Primary)
                {
                    // calibration points on the input

                    if (inst.CalibrationProcedure.TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Standardized)
                    {
                        // convert scalable points to standard points
                        calnPoints = ((CalnProcedureXmtr)calnProc).CalnPoints.ToStd(calnProc.InstruFunction.Input.Range);
                    }
                    else
                    {
                        // do not convert scalable point to standard because the informations about the scalable points would be lost
                        calnPoints = ((CalnProcedureXmtr)calnProc).CalnPoints;
                    }

                    // Tells the consumer that the test point values are in input units.
                    inst.CalibrationProcedure.TestPointsOnOutput = false;
                }
                else
                {
                    // calibration points on the output

                    if (inst.CalibrationProcedure.TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Standardized)
                    {
                        // convert scalable points to standard points
                        calnPoints = ((CalnProcedureXmtr)calnProc).CalnPoints.ToStd(calnProc.InstruFunction.Output.Range);
                    }
                    else
                    {
                        // do not convert scalable point to standard because the informations about the scalable points would be lost
                        calnPoints = ((CalnProcedureXmtr)calnProc).CalnPoints;
                    }

                    // Tells the consumer that the test point values are in output units.
                    inst.CalibrationProcedure.TestPointsOnOutput = true;
                }
                
                // Error limits must be set before looping the test points since 
                // the error limit is used to set the error range which can be 
                // used to calculate the test point error limit.

                if (calnPoints != null && calnPoints.Count > 0)
                {
                    // Points are added in list order, so the order of the test points in the
                    // target matches the order in the procedure.
                    foreach (CalnPoint point in calnPoints)
                    {
                        // Each point keeps its raw reading together with its resolution, plus its
                        // maximum deviation and remark. No range conversion happens here beyond
                        // any ToStd call above.
                        inst.CalibrationProcedure.TestPoints.Add(new TestPoint(new Value(point.Value.RawReading, point.Value.Resolution), point.MaxDeviation, point.Remark));
                    }
                }
                else
                {
                    // A null or empty point list aborts the conversion. The message is empty, so
                    // the NO_TESTPOINTS status alone carries the reason.
                    throw new CommunicationException("", ComStatus.NO_TESTPOINTS);
                }

                // The error calculation side, error type and calibration method are each derived
                // from the procedure by a separate helper.
                inst.CalibrationProcedure.ErrorCalcSide = GetErrorCalcSide(calnProc);
                inst.CalibrationProcedure.ErrorType = GetErrorType(calnProc);
                inst.CalibrationProcedure.CalibrationMethod = GetCalibrationMethod(calnProc);
                // RequireStableOutputSignal is copied as is from RequireStableOutput.
                inst.CalibrationProcedure.RequireStableOutputSignal = calnProc.RequireStableOutput;

                // The cast accepts only span-based blocks. If GetIOBlock returns a block of
                // another type, an InvalidCastException is thrown.
                inst.Input = (IOBlockSpanBase)GetIOBlock(calnProc.InstruFunction.Input);

                // Only electrical and digital blocks carry a loop supply setting. For other block
                // types, such as pressure, nothing is set here.
                if (inst.Input is IOBlockElectrical)
                {
                    // The input side reads LoopSupplyInput, while the output side further down
                    // reads LoopSupply. Any value outside the four known constants maps to
                    // Not_Available.
                    if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Not_Powered)
                    {
                        ((IOBlockElectrical)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Not_Powered;
                    }
                    else if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Not_Powered_Equipm_Pow)
                    {
                        ((IOBlockElectrical)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Not_Powered_Equipm_Pow;
                    }
                    else if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Powered)
                    {
                        ((IOBlockElectrical)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Powered;
                    }
                    else if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Powered_Equipm_Pow)
                    {
                        ((IOBlockElectrical)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Powered_Equipm_Pow;
                    }
                    else
                    {
                        ((IOBlockElectrical)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Not_Available;
                    }                   
                }
                else if (inst.Input is IOBlockDigital)
                {
                    // This repeats the same five-way mapping as the electrical case, because the
                    // two block types expose LoopSupply separately.
                    if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Not_Powered)
                    {
                        ((IOBlockDigital)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Not_Powered;
                    }
                    else if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Not_Powered_Equipm_Pow)
                    {
                        ((IOBlockDigital)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Not_Powered_Equipm_Pow;
                    }
                    else if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Powered)
                    {
                        ((IOBlockDigital)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Powered;
                    }
                    else if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Powered_Equipm_Pow)
                    {
                        ((IOBlockDigital)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Powered_Equipm_Pow;
                    }
                    else
                    {
                        ((IOBlockDigital)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Not_Available;
                    }
                }

                // A pressure input takes its sensor supply only when the function defines a Supply
                // block. Only the Low end of the supply range is used as the supply value, and the
                // unit code is turned into a unit name.
                if (inst.Input is IOBlockPressure &&
                  calnProc.InstruFunction.Supply != null)
                {
                    ((IOBlockPressure)inst.Input).SensorSupply = (double)calnProc.InstruFunction.Supply.Range.Low;
                    ((IOBlockPressure)inst.Input).SensorSupplyUnit = GetUnitNameByCode(calnProc.InstruFunction.Supply.Range.Unit);
                }

                // The output block is cast the same way as the input, so it must also be
                // span-based.
                inst.Output = (IOBlockSpanBase)GetIOBlock(calnProc.InstruFunction.Output);

                // The output loop supply comes from calnProc.LoopSupply, with the same mapping and
                // the same Not_Available fallback as the input.
                if (inst.Output is IOBlockElectrical)
                {
                    if (calnProc.LoopSupply == Constants.LoopSupplys.Loop_Not_Powered)
                    {
                        ((IOBlockElectrical)inst.Output).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Not_Powered;
                    }
                    else if (calnProc.LoopSupply == Constants.LoopSupplys.Loop_Not_Powered_Equipm_Pow)
                    {
                        ((IOBlockElectrical)inst.Output).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Not_Powered_Equipm_Pow;
                    }
                    else if (calnProc.LoopSupply == Constants.LoopSupplys.Loop_Powered)
                    {
                        ((IOBlockElectrical)inst.Output).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Powered;
                    }
                    else if (calnProc.LoopSupply == Constants.LoopSupplys.Loop_Powered_Equipm_Pow)
                    {
                        ((IOBlockElectrical)inst.Output).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Powered_Equipm_Pow;
                    }
                    else
                    {
                        ((IOBlockElectrical)inst.Output).LoopSupply = DordaLixInterface.LoopSupplys.Not_Available;
                    }
                }
                else if (inst.Output is IOBlockDigital)
                {
                    if (calnProc.LoopSupply == Constants.LoopSupplys.Loop_Not_Powered)
                    {
                        ((IOBlockDigital)inst.Output).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Not_Powered;
                    }
                    else if (calnProc.LoopSupply == Constants.LoopSupplys.Loop_Not_Powered_Equipm_Pow)
                    {
                        ((IOBlockDigital)inst.Output).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Not_Powered_Equipm_Pow;
                    }
                    else if (calnProc.LoopSupply == Constants.LoopSupplys.Loop_Powered)
                    {
                        ((IOBlockDigital)inst.Output).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Powered;
                    }
                    else if (calnProc.LoopSupply == Constants.LoopSupplys.Loop_Powered_Equipm_Pow)
                    {
                        ((IOBlockDigital)inst.Output).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Powered_Equipm_Pow;
                    }
                    else
                    {
                        ((IOBlockDigital)inst.Output).LoopSupply = DordaLixInterface.LoopSupplys.Not_Available;
                    }
                }

                // User-defined relationships become a free transfer function built from point
                // pairs. Every other type maps to a fixed transfer function.
                if (calnProc.InstruFunction.Relationship.TrFunType == Constants.TrFunTypes.UserDefined)
                {
                    inst.TransferFunction = new TransferFunctionFree();
                    // The points are held in a non-generic ArrayList. The foreach below casts each
                    // element to ResultPointXmtr, so an element of any other type throws
                    // InvalidCastException.
                    ArrayList tfPts = ((TrUserDefinedCalPoints)calnProc.InstruFunction.Relationship).TransferFunctionPoints;
                    ((TransferFunctionFree)inst.TransferFunction).TransferPoints = new List<TransferPoint>();
                    int index = 0;

                    // Each pair is normalised to a fraction of its own range. For example, with an
                    // input range of 4 to 20 (Low 4, Span 16), a reading of 12 gives (12 − 4) / 16
                    // = 0.5; with an output range of 0 to 100, a reading of 50 gives 0.5. The pair
                    // (0.5, 0.5) is stored.
                    foreach (ResultPointXmtr tfPt in tfPts)
                    {
                        ((TransferFunctionFree)inst.TransferFunction).TransferPoints.Add(new TransferPoint((tfPt.InputVar.Value.Reading - (double)calnProc.InstruFunction.Input.Range.Low) / calnProc.InstruFunction.Input.Range.Span,
                          (tfPt.OutputVar.Value.Reading - (double)calnProc.InstruFunction.Output.Range.Low) / calnProc.InstruFunction.Output.Range.Span));
                        index++;
                    }

                    ((TransferFunctionFree)inst.TransferFunction).InterpolationMode = DordaLixInterface.InterpolationModes.Linear;
                }
                else
                {
                    // GetTransferFunction maps the relationship type to the fixed function kind
                    // used by the target.
                    inst.TransferFunction = new TransferFunctionFixed(GetTransferFunction(calnProc.InstruFunction.Relationship.TrFunType));
                }
            }
            else if (instrument is InstrumentSwitch)
            {
                // Switches share the common base fields but have a single RejectIf limit in place
                // of separate constant and relative limits.
                InstrumentSwitch inst = (InstrumentSwitch)instrument;
                GetProcedureBaseFields(instrumentServices, inst.CalibrationProcedure, calnProc);

                // When the displayed error type is percent of span, the relative limit is used;
                // for every other error type, the constant limit is used. For example,
                // PercentOfSpan with a relative limit of 0.5 gives RejectIf 0.5.
                if (calnProc.ErrLimits.ErrorCalculation.DisplayErrorType == Constants.MeasErrorTypes.PercentOfSpan)
                {
                    inst.CalibrationProcedure.RejectIf = new Value((double)calnProc.ErrLimits.RejectIfRelative);
                }
                else
                {
                    inst.CalibrationProcedure.RejectIf = new Value((double)calnProc.ErrLimits.RejectIfConstant);
                }

                // The adjust limits and the resolution are mapped the same way as for
                // transmitters.
                inst.CalibrationProcedure.AdjustIf = new Value((double)calnProc.ErrLimits.AdjustIf);
                inst.CalibrationProcedure.DoNotAdjustIf = new Value((double)calnProc.ErrLimits.DoNotAdjustIf);
                inst.CalibrationProcedure.AdjustTo = new Value((double)calnProc.ErrLimits.AdjustTo);
                inst.CalibrationProcedure.ErrorResolution = GetValueResolution(calnProc.ErrLimits.Resolution);
                // The switch input is span-based like a transmitter input, while its output is a
                // state block.
                inst.Input = (IOBlockSpanBase)GetIOBlock(calnProc.InstruFunction.Input);

                // This uses the same loop supply mapping as the transmitter input, again driven by
                // LoopSupplyInput.
                if (inst.Input is IOBlockElectrical)
                {
                    if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Not_Powered)
                    {
                        ((IOBlockElectrical)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Not_Powered;
                    }
                    else if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Not_Powered_Equipm_Pow)
                    {
                        ((IOBlockElectrical)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Not_Powered_Equipm_Pow;
                    }
                    else if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Powered)
                    {
                        ((IOBlockElectrical)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Powered;
                    }
                    else if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Powered_Equipm_Pow)
                    {
                        ((IOBlockElectrical)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Powered_Equipm_Pow;
                    }
                    else
                    {
                        ((IOBlockElectrical)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Not_Available;
                    }
                }
                else if (inst.Input is IOBlockDigital)
                {
                    if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Not_Powered)
                    {
                        ((IOBlockDigital)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Not_Powered;
                    }
                    else if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Not_Powered_Equipm_Pow)
                    {
                        ((IOBlockDigital)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Not_Powered_Equipm_Pow;
                    }
                    else if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Powered)
                    {
                        ((IOBlockDigital)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Powered;
                    }
                    else if (calnProc.LoopSupplyInput == Constants.LoopSupplys.Loop_Powered_Equipm_Pow)
                    {
                        ((IOBlockDigital)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Loop_Powered_Equipm_Pow;
                    }
                    else
                    {
                        ((IOBlockDigital)inst.Input).LoopSupply = DordaLixInterface.LoopSupplys.Not_Available;
                    }
                }

                // The pressure sensor supply is handled as in the transmitter branch, using only
                // Supply.Range.Low.
                if (inst.Input is IOBlockPressure &&
                  calnProc.InstruFunction.Supply != null)
                {
                    ((IOBlockPressure)inst.Input).SensorSupply = (double)calnProc.InstruFunction.Supply.Range.Low;
                    ((IOBlockPressure)inst.Input).SensorSupplyUnit = GetUnitNameByCode(calnProc.InstruFunction.Supply.Range.Unit);
                }

                // The output must be a state block; any other block type makes this cast throw.
                inst.Output = (IOBlockState)GetIOBlock(calnProc.InstruFunction.Output);
                inst.CalibrationProcedure.ErrorType = GetErrorType(calnProc);
                // These switch test settings are copied field by field from CalnProcedureSwitch.
                inst.CalibrationProcedure.TestRepeatCount = ((CalnProcedureSwitch)calnProc).TestRepeatCount;
                inst.CalibrationProcedure.AutoTest = ((CalnProcedureSwitch)calnProc).AutoTest;
                inst.CalibrationProcedure.Prescanning = ((CalnProcedureSwitch)calnProc).Prescanning;
                inst.CalibrationProcedure.ScanHighLimit = ((CalnProcedureSwitch)calnProc).ScanHighLimit;
                inst.CalibrationProcedure.ScanLowLimit = ((CalnProcedureSwitch)calnProc).ScanLowLimit;
                inst.CalibrationProcedure.ResetErrMult = ((CalnProcedureSwitch)calnProc).ResetErrMult;
                // The enum casts convert by underlying numeric value, so the ValtaRa and
                // DordaLixInterface error direction enums must keep the same numbering.
                inst.CalibrationProcedure.ErrDirecnSet = (DordaLixInterface.ProcedureSwitch.ErrorDirections)((CalnProcedureSwitch)calnProc).ErrDirecnSet;
                inst.CalibrationProcedure.ErrDirecnReset = (DordaLixInterface.ProcedureSwitch.ErrorDirections)((CalnProcedureSwitch)calnProc).ErrDirecnReset;
                // The three switch timings are stored in milliseconds; for example, a travel time
                // of 1.5 s becomes 1500.
                inst.CalibrationProcedure.PrescanStepDelay = ((CalnProcedureSwitch)calnProc).PrescanPntDelay.Value.TotalMilliseconds;
                inst.CalibrationProcedure.TravelTime = ((CalnProcedureSwitch)calnProc).TravelTime.Value.TotalMilliseconds;
                inst.CalibrationProcedure.FinalRampDelay = ((CalnProcedureSwitch)calnProc).FinalRampDelay.Value.TotalMilliseconds;
            }
            else if (instrument is InstrumentWeighing)
            {
                // Weighing instruments require the input and output ranges to match, as judged by
                // Helpers.CompareRange. This check runs before any weighing-specific field is set.
                if (!Helpers.CompareRange(calnProc.InstruFunction.Input.Range, calnProc.InstruFunction.Output.Range))
                {
                    throw new CommunicationException(LangMan.GetuniversalText("INVALIDRANGEWI",
                      "Input range must be same as output range for weighing instruments."), ComStatus.INVALIDOPCODE);
                }

                // Only the LinearYis0 transfer type is accepted for scales. Every other type is
                // rejected with INVALIDVALUE.
                if (calnProc.InstruFunction.Relationship.TrFunType != Constants.TrFunTypes.LinearYis0)
                {
                    throw new CommunicationException(LangMan.GetuniversalText("INVALIDTRANSFFUNCWI",
                          "Only linear transfer functions is supported for weighing instruments."), ComStatus.INVALIDVALUE);
                }

                // The two checks above are done before the cast, so a rejected scale never reaches
                // GetProcedureBaseFields.
                var inst = (InstrumentWeighing)instrument;
                GetProcedureBaseFields(instrumentServices, inst.CalibrationProcedure, calnProc);
                // A scale has only an input block, and it must be a mass block. No output block or
                // transfer function is set in this branch.
                inst.Input = (IOBlockMass)GetIOBlock(calnProc.InstruFunction.Input);

                // The partial ranges list starts empty and gets one entry per configured scale
                // division, up to four.
                inst.PartialWeighingRanges = new List<PartialWeighingRange>();

                // Each threshold adds the next division set. For example, ScaleDivisions 2 adds
                // sets 1 and 2, and 0 adds none. Values above 4 still stop at four entries,
                // because there are only four tests.
                if (calnProc.InstruFunction.ScaleInstrument.ScaleDivisions > 0)
                {
                    inst.PartialWeighingRanges.Add(new PartialWeighingRange()
                    {
                        VerificationScaleDivision = calnProc.InstruFunction.ScaleInstrument.VerificationScaleDivision1,
                        ActualScaleDivision = calnProc.InstruFunction.ScaleInstrument.ActualScaleDivision1,
                        ScaleDivisionRange = calnProc.InstruFunction.ScaleInstrument.ScaleDivision1Range0
                    });
                }

                if (calnProc.InstruFunction.ScaleInstrument.ScaleDivisions > 1)
                {
                    inst.PartialWeighingRanges.Add(new PartialWeighingRange()
                    {
                        VerificationScaleDivision = calnProc.InstruFunction.ScaleInstrument.VerificationScaleDivision2,
                        ActualScaleDivision = calnProc.InstruFunction.ScaleInstrument.ActualScaleDivision2,
                        ScaleDivisionRange = calnProc.InstruFunction.ScaleInstrument.ScaleDivision2Range0
                    });
                }

                if (calnProc.InstruFunction.ScaleInstrument.ScaleDivisions > 2)
                {
                    inst.PartialWeighingRanges.Add(new PartialWeighingRange()
                    {
                        VerificationScaleDivision = calnProc.InstruFunction.ScaleInstrument.VerificationScaleDivision3,
                        ActualScaleDivision = calnProc.InstruFunction.ScaleInstrument.ActualScaleDivision3,
                        ScaleDivisionRange = calnProc.InstruFunction.ScaleInstrument.ScaleDivision3Range0
                    });
                }

                // Set 4 is the last division set that can be copied.
                if (calnProc.InstruFunction.ScaleInstrument.ScaleDivisions > 3)
                {
                    inst.PartialWeighingRanges.Add(new PartialWeighingRange()
                    {
                        VerificationScaleDivision = calnProc.InstruFunction.ScaleInstrument.VerificationScaleDivision4,
                        ActualScaleDivision = calnProc.InstruFunction.ScaleInstrument.ActualScaleDivision4,
                        ScaleDivisionRange = calnProc.InstruFunction.ScaleInstrument.ScaleDivision4Range0
                    });
                }

                // For scales, the error type, calculation side and scalability mode are set before
                // the point lists, because the scalability mode decides whether ToStd is applied
                // to each of the four lists.
                inst.CalibrationProcedure.ErrorType = GetErrorType(calnProc);
                inst.CalibrationProcedure.ErrorCalcSide = GetErrorCalcSide(calnProc);
                // Scales read Scalability from CalnProcedureScale, not from the transmitter class.
                inst.CalibrationProcedure.TestPointScalabilityMode = GetTestPointScalabilityMode(((CalnProcedureScale)calnProc).Scalability);

                CalnPointsList calnPoints;

                // The point lists are chosen exactly as in the transmitter branch, but for the
                // linearity list.
                if (((CalnProcedureScale)calnProc).CalnPointsRef == ValtaRa.Constants.EntityRoles.Primary)
                {
                    // calibration points on the input

                    if (inst.CalibrationProcedure.TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Standardized)
                    {
                        // convert scalable points to standard points
                        calnPoints = ((CalnProcedureScale)calnProc).LinearityCalnPoints.ToStd(calnProc.InstruFunction.Input.Range);
                    }
                    else
                    {
                        // do not convert scalable point to standard because the informations about the scalable points would be lost
                        calnPoints = ((CalnProcedureScale)calnProc).LinearityCalnPoints;
                    }

                    inst.CalibrationProcedure.TestPointsOnOutput = false;
                }
                else
                {
                    // calibration points on the output

                    if (inst.CalibrationProcedure.TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Standardized)
                    {
                        // convert scalable points to standard points
                        calnPoints = ((CalnProcedureScale)calnProc).LinearityCalnPoints.ToStd(calnProc.InstruFunction.Output.Range);
                    }
                    else
                    {
                        // do not convert scalable point to standard because the informations about the scalable points would be lost
                        calnPoints = ((CalnProcedureScale)calnProc).LinearityCalnPoints;
                    }

                    inst.CalibrationProcedure.TestPointsOnOutput = true;
                }
                
                // Here, unlike the transmitter branch, a list without entries raises no error; the
                // target list simply stays empty.
                foreach (CalnPoint point in calnPoints)
                {
                    inst.CalibrationProcedure.WeighingTestPoints.Add(new TestPoint(new Value(point.Value.RawReading, point.Value.Resolution), point.MaxDeviation, point.Remark));
                }

                // calnPoints is cleared between lists. Every path below assigns it again before it
                // is enumerated.
                calnPoints = null;

                // The eccentricity points use the same side and scalability choice as linearity.
                // TestPointsOnOutput is written again with the same value, because all four lists
                // share CalnPointsRef.
                if (((CalnProcedureScale)calnProc).CalnPointsRef == ValtaRa.Constants.EntityRoles.Primary)
                {
                    if (inst.CalibrationProcedure.TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Standardized)
                    {
                        calnPoints = ((CalnProcedureScale)calnProc).EccentricityCalnPoints.ToStd(calnProc.InstruFunction.Input.Range);
                    }
                    else
                    {
                        calnPoints = ((CalnProcedureScale)calnProc).EccentricityCalnPoints;
                    }

                    inst.CalibrationProcedure.TestPointsOnOutput = false;
                }
                else
                {
                    if (inst.CalibrationProcedure.TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Standardized)
                    {
                        calnPoints = ((CalnProcedureScale)calnProc).EccentricityCalnPoints.ToStd(calnProc.InstruFunction.Output.Range);
                    }
                    else
                    {
                        calnPoints = ((CalnProcedureScale)calnProc).EccentricityCalnPoints;
                    }

                    inst.CalibrationProcedure.TestPointsOnOutput = true;
                }

                // Eccentricity points go into their own list and keep their order.
                foreach (CalnPoint point in calnPoints)
                {
                    inst.CalibrationProcedure.EccentricityTestPoints.Add(new TestPoint(new Value(point.Value.RawReading, point.Value.Resolution), point.MaxDeviation, point.Remark));
                }

                calnPoints = null;

                // The repeatability points follow the same side and conversion rule.
                if (((CalnProcedureScale)calnProc).CalnPointsRef == ValtaRa.Constants.EntityRoles.Primary)
                {
                    if (inst.CalibrationProcedure.TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Standardized)
                    {
                        calnPoints = ((CalnProcedureScale)calnProc).RepeatabilityCalnPoints.ToStd(calnProc.InstruFunction.Input.Range);
                    }
                    else
                    {
                        calnPoints = ((CalnProcedureScale)calnProc).RepeatabilityCalnPoints;
                    }

                    inst.CalibrationProcedure.TestPointsOnOutput = false;
                }
                else
                {
                    if (inst.CalibrationProcedure.TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Standardized)
                    {
                        calnPoints = ((CalnProcedureScale)calnProc).RepeatabilityCalnPoints.ToStd(calnProc.InstruFunction.Output.Range);
                    }
                    else
                    {
                        calnPoints = ((CalnProcedureScale)calnProc).RepeatabilityCalnPoints;
                    }

                    inst.CalibrationProcedure.TestPointsOnOutput = true;
                }

                // Repeatability points are added in order to RepeatabilityTestPoints.
                foreach (CalnPoint point in calnPoints)
                {
                    inst.CalibrationProcedure.RepeatabilityTestPoints.Add(new TestPoint(new Value(point.Value.RawReading, point.Value.Resolution), point.MaxDeviation, point.Remark));
                }

                calnPoints = null;

                // The minimum-weight points follow the same side and conversion rule as the other
                // three lists.
                if (((CalnProcedureScale)calnProc).CalnPointsRef == ValtaRa.Constants.EntityRoles.Primary)
                {
                    if (inst.CalibrationProcedure.TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Standardized)
                    {
                        calnPoints = ((CalnProcedureScale)calnProc).MinimumWeightCalnPoints.ToStd(calnProc.InstruFunction.Input.Range);
                    }
                    else
                    {
                        calnPoints = ((CalnProcedureScale)calnProc).MinimumWeightCalnPoints;
                    }

                    inst.CalibrationProcedure.TestPointsOnOutput = false;
                }
                else
                {
                    if (inst.CalibrationProcedure.TestPointScalabilityMode == DordaLixInterface.ProcedureBase.TestPointScalabilityModes.Standardized)
                    {
                        calnPoints = ((CalnProcedureScale)calnProc).MinimumWeightCalnPoints.ToStd(calnProc.InstruFunction.Output.Range);
                    }
                    else
                    {
                        calnPoints = ((CalnProcedureScale)calnProc).MinimumWeightCalnPoints;
                    }

                    inst.CalibrationProcedure.TestPointsOnOutput = true;
                }

                // Minimum-weight points are added in order to MinimumWeightTestPoints.
                foreach (CalnPoint point in calnPoints)
                {
                    inst.CalibrationProcedure.MinimumWeightTestPoints.Add(new TestPoint(new Value(point.Value.RawReading, point.Value.Resolution), point.MaxDeviation, point.Remark));
                }

                // The accuracy class and mass mode are converted by enum cast on their numeric
                // value, so both enum pairs must keep the same numbering.
                inst.CalibrationProcedure.AccuracyClass = (DordaLixInterface.ProcedureWeighing.AccuracyClasses)((CalnProcedureScale)calnProc).AccuracyClass;
                inst.CalibrationProcedure.ServiceErrors = ((CalnProcedureScale)calnProc).ServiceErrors;
                inst.CalibrationProcedure.MassMode = (DordaLixInterface.ProcedureWeighing.MassModes)((CalnProcedureScale)calnProc).Mass;

                // The limit table always has exactly ten entries, whether or not every source
                // limit is used. The indexed assignments below depend on this count.
                inst.CalibrationProcedure.ErrorLimits = new List<ErrorLimit>();

                for (int i = 0; i < 10; i++)
                {
                    inst.CalibrationProcedure.ErrorLimits.Add(new ErrorLimit());
                }

                // Entry i receives RejectIfScaleError(i+1); for example, entry 0 takes limit 1 and
                // entry 9 takes limit 10. Reading and resolution are copied together.
                inst.CalibrationProcedure.ErrorLimits[0].RejectIfConstant = new Value(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError1.Reading, ((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError1.Resolution);
                inst.CalibrationProcedure.ErrorLimits[1].RejectIfConstant = new Value(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError2.Reading, ((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError2.Resolution);
                inst.CalibrationProcedure.ErrorLimits[2].RejectIfConstant = new Value(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError3.Reading, ((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError3.Resolution);
                inst.CalibrationProcedure.ErrorLimits[3].RejectIfConstant = new Value(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError4.Reading, ((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError4.Resolution);
                inst.CalibrationProcedure.ErrorLimits[4].RejectIfConstant = new Value(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError5.Reading, ((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError5.Resolution);
                inst.CalibrationProcedure.ErrorLimits[5].RejectIfConstant = new Value(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError6.Reading, ((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError6.Resolution);
                inst.CalibrationProcedure.ErrorLimits[6].RejectIfConstant = new Value(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError7.Reading, ((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError7.Resolution);
                inst.CalibrationProcedure.ErrorLimits[7].RejectIfConstant = new Value(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError8.Reading, ((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError8.Resolution);
                inst.CalibrationProcedure.ErrorLimits[8].RejectIfConstant = new Value(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError9.Reading, ((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError9.Resolution);
                inst.CalibrationProcedure.ErrorLimits[9].RejectIfConstant = new Value(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError10.Reading, ((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError10.Resolution);
                // Each entry's ErrorResolution is derived from the resolution of the same source
                // limit.
                inst.CalibrationProcedure.ErrorLimits[0].ErrorResolution = GetValueResolution(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError1.Resolution);
                inst.CalibrationProcedure.ErrorLimits[1].ErrorResolution = GetValueResolution(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError2.Resolution);
                inst.CalibrationProcedure.ErrorLimits[2].ErrorResolution = GetValueResolution(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError3.Resolution);
                inst.CalibrationProcedure.ErrorLimits[3].ErrorResolution = GetValueResolution(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError4.Resolution);
                inst.CalibrationProcedure.ErrorLimits[4].ErrorResolution = GetValueResolution(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError5.Resolution);
                inst.CalibrationProcedure.ErrorLimits[5].ErrorResolution = GetValueResolution(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError6.Resolution);
                inst.CalibrationProcedure.ErrorLimits[6].ErrorResolution = GetValueResolution(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError7.Resolution);
                inst.CalibrationProcedure.ErrorLimits[7].ErrorResolution = GetValueResolution(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError8.Resolution);
                inst.CalibrationProcedure.ErrorLimits[8].ErrorResolution = GetValueResolution(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError9.Resolution);
                inst.CalibrationProcedure.ErrorLimits[9].ErrorResolution = GetValueResolution(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfScaleError10.Resolution);

                // Entry i takes ScaleErrorRange(i+1) as its transition point, which pairs each
                // limit with the range value it applies from.
                inst.CalibrationProcedure.ErrorLimits[0].TransitionPoint = new Value(((CalnProcedureScale)calnProc).ScaleErrorRange1);
                inst.CalibrationProcedure.ErrorLimits[1].TransitionPoint = new Value(((CalnProcedureScale)calnProc).ScaleErrorRange2);
                inst.CalibrationProcedure.ErrorLimits[2].TransitionPoint = new Value(((CalnProcedureScale)calnProc).ScaleErrorRange3);
                inst.CalibrationProcedure.ErrorLimits[3].TransitionPoint = new Value(((CalnProcedureScale)calnProc).ScaleErrorRange4);
                inst.CalibrationProcedure.ErrorLimits[4].TransitionPoint = new Value(((CalnProcedureScale)calnProc).ScaleErrorRange5);
                inst.CalibrationProcedure.ErrorLimits[5].TransitionPoint = new Value(((CalnProcedureScale)calnProc).ScaleErrorRange6);
                inst.CalibrationProcedure.ErrorLimits[6].TransitionPoint = new Value(((CalnProcedureScale)calnProc).ScaleErrorRange7);
                inst.CalibrationProcedure.ErrorLimits[7].TransitionPoint = new Value(((CalnProcedureScale)calnProc).ScaleErrorRange8);
                inst.CalibrationProcedure.ErrorLimits[8].TransitionPoint = new Value(((CalnProcedureScale)calnProc).ScaleErrorRange9);
                inst.CalibrationProcedure.ErrorLimits[9].TransitionPoint = new Value(((CalnProcedureScale)calnProc).ScaleErrorRange10);

                // Unlike the ten limits above, which use Reading, these limits are built from
                // RawReading together with their resolution.
                inst.CalibrationProcedure.RepeatabilityStdDevError = new Value(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfRepeatabilityStdDevError.RawReading, ((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfRepeatabilityStdDevError.Resolution);
                inst.CalibrationProcedure.MinimumWeightUncertError = new Value(((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfMinimumWeightUncertError.RawReading, ((CalnProcedureScale)calnProc).ScaleErrorLimits.RejectIfMinimumWeightUncertError.Resolution);
                // The K value is copied directly without being wrapped in a Value.
                inst.CalibrationProcedure.MinimumWeightKValue= ((CalnProcedureScale)calnProc).ScaleErrorLimits.MinimumWeightKValue;
                inst.CalibrationProcedure.HysteresisInUncertainty = ((CalnProcedureScale)calnProc).UseHystInUncertCalc;
                // The uncertainty mode fields are converted by numeric enum cast, with the same
                // numbering requirement as above.
                inst.CalibrationProcedure.EccentricityUncertaintyMode = (DordaLixInterface.ProcedureWeighing.EccentricityUncertaintyModes)((CalnProcedureScale)calnProc).EccentricityUncertainty;
                inst.CalibrationProcedure.UncertaintyAtNoLoadPointMode = (DordaLixInterface.ProcedureWeighing.UncertaintyAtNoLoadPointModes)((CalnProcedureScale)calnProc).UncertaintyAtNoLoadPoint;
                inst.CalibrationProcedure.NoLoadUncertaintyFormula = (DordaLixInterface.ProcedureWeighing.NoLoadUncertaintyFormulas)((CalnProcedureScale)calnProc).NoLoadUncertaintyFormula;
                // The USP41 test flag and its two limits are copied as one group; the limits again
                // use RawReading with their resolution.
                inst.CalibrationProcedure.USP41Repeatability = ((CalnProcedureScale)calnProc).USP41RepeatabilityTest;
                inst.CalibrationProcedure.USP41RepeatabilityAccuracyLimit = new Value(((CalnProcedureScale)calnProc).ScaleErrorLimits.USP41RepeatabilityAccuracyLimit.RawReading, ((CalnProcedureScale)calnProc).ScaleErrorLimits.USP41RepeatabilityAccuracyLimit.Resolution);
                inst.CalibrationProcedure.USP41STDReplacementFactor= new Value(((CalnProcedureScale)calnProc).ScaleErrorLimits.USP41STDReplacementFactor.RawReading, ((CalnProcedureScale)calnProc).ScaleErrorLimits.USP41STDReplacementFactor.Resolution);
            }
            else if (instrument is InstrumentCheckList)
            {
                // Check lists have no ranges or limits. They carry a description, a results-note
                // requirement and the grouped items.
                InstrumentCheckList ins = (InstrumentCheckList)instrument;
                GetProcedureBaseFields(instrumentServices, ins.CalibrationProcedure, calnProc);
                ins.CalibrationProcedure.Description = ((CalnProcedureCheckList)calnProc).CheckListDescription;
                // RequireResultNote is converted by numeric enum cast into RequireResultsNotes.
                ins.CalibrationProcedure.RequireResultsNote = (DordaLixInterface.RequireResultsNotes)((CalnProcedureCheckList)calnProc).RequireResultNote;
                // The input must be a check-list block, otherwise this cast throws.
                ins.Input = (IOBlockCheckList)GetIOBlock(calnProc.InstruFunction.Input);
                
                // Groups and their items are rebuilt as DordaLixInterface objects in source order.
                // Only Name, ID and Description are carried over.
                foreach (ValtaRa.CheckListGroup group in ((CalnProcedureCheckList)calnProc).CheckListGroups)
                {
                    DordaLixInterface.CheckListGroup ilGroup = new DordaLixInterface.CheckListGroup();
                    ilGroup.Name = group.Name;
                    foreach (ValtaRa.CheckListItem item in group.CheckListItems)
                    {
                        DordaLixInterface.CheckListItem ilItem = new DordaLixInterface.CheckListItem();
                        ilItem.Id = item.ID;
                        ilItem.Description = item.Description;
                        // Each item is added to the new group before the group itself is added to
                        // the procedure.
                        ilGroup.CheckListItems.Add(ilItem);
                    }
                    ins.CalibrationProcedure.CheckListGroups.Add(ilGroup);
                }                
            }
            // Every path that reaches this point has populated the instance for its kind; rejected
            // procedures leave by exception before this.
            return instrument;
        }
    }
}
