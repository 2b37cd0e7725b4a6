/*
 * Builds a ValtaRa.InstrumentFunction from a DordaLixInterface.Instrument. It either updates the
 * function passed in or creates a new one. Position, device and function identity fields are
 * copied first, and the text fields are checked against length limits. Next come the user-defined
 * free fields, each only where instrumentServices reports it visible. Last, a branch on the
 * concrete instrument type (transmitter, switch, weighing, checklist) builds the IO blocks through
 * GetIOBlock and sets the error calculation and the transfer relationship. The existing IO blocks
 * that may be reused are captured before the blocks on the function are replaced, so that capture
 * must stay at the start.
 */
using System;
using System.Collections;
using System.Windows.Forms;

namespace TeldaBex
{
    internal static partial class ConvertInstrument
    {
        /// <summary>
        /// Returns instFunc itself, changed in place, when it is not null; otherwise it returns a
        /// new function. It throws ApplicationException for an over-long text field. It throws
        /// CommunicationException for an unknown fixed transfer function on a transmitter or an
        /// unknown error type on a weighing instrument. A throw part way through leaves any fields
        /// already assigned on a passed-in instFunc changed.
        /// </summary>
        private static ValtaRa.InstrumentFunction GetInstrumentFunction(DordaLixInterface.Instrument instr, ValleRo.IInstrumentServices instrumentServices, ValtaRa.InstrumentFunction instFunc)
        { 
            ValtaRa.InstrumentFunction tempInstrF;
            // Existing input and output blocks that are handed to GetIOBlock later; they stay null
            // when no existing block matches the instrument type.
            ValtaRa.IOBlock tempInputIOBlock = null;
            ValtaRa.IOBlock tempOutpuIOBlock = null;

            if (instFunc != null)
            {
                // tempInstrF is the caller's object, not a copy, so every assignment below changes
                // instFunc directly.
                tempInstrF = instFunc;
                if (instFunc.Input != null)
                {
                    // The two clauses are joined by ||, so for a transmitter the existing input is
                    // kept unless it is at once an IOBlockState and an IOBlockMass.
                    if ((instr is DordaLixInterface.InstrumentXmtr && !(instFunc.Input is ValtaRa.IOBlockState))
                        || (instr is DordaLixInterface.InstrumentXmtr && !(instFunc.Input is ValtaRa.IOBlockMass)))
                    {
                        tempInputIOBlock = instFunc.Input;
                    }
                    else if ((instr is DordaLixInterface.InstrumentSwitch && !(instFunc.Input is ValtaRa.IOBlockState))
                        || (instr is DordaLixInterface.InstrumentSwitch && !(instFunc.Input is ValtaRa.IOBlockMass)))
                    {
                        tempInputIOBlock = instFunc.Input;
                    }
                    else if ((instr is DordaLixInterface.InstrumentWeighing && instFunc.Input is ValtaRa.IOBlockMass))
                    {
                        tempInputIOBlock = instFunc.Input;
                    }
                    else if ((instr is DordaLixInterface.InstrumentCheckList && instFunc.Input is ValtaRa.IOBlockCheckList))
                    {
                        tempInputIOBlock = instFunc.Input;
                    }
                }
                if (instFunc.Output != null)
                {
                    // The transmitter output uses the same || rule as the input, so it is kept
                    // unless it is both an IOBlockState and an IOBlockMass.
                    if ((instr is DordaLixInterface.InstrumentXmtr && !(instFunc.Output is ValtaRa.IOBlockState))
                        || (instr is DordaLixInterface.InstrumentXmtr && !(instFunc.Output is ValtaRa.IOBlockMass)))
                    {
                        tempOutpuIOBlock = instFunc.Output;
                    }
                    else if ((instr is DordaLixInterface.InstrumentSwitch && instFunc.Output is ValtaRa.IOBlockState))
                    {
                        tempOutpuIOBlock = instFunc.Output;
                    }
                    else if ((instr is DordaLixInterface.InstrumentWeighing && instFunc.Output is ValtaRa.IOBlockMass))
                    {
                        tempOutpuIOBlock = instFunc.Output;
                    }
                    else if ((instr is DordaLixInterface.InstrumentCheckList && instFunc.Input is ValtaRa.IOBlockCheckList))
                    {
                        // No output block is carried forward for a checklist; the checklist branch
                        // below sets Output to null in any case.
                        tempOutpuIOBlock = null;
                    }
                }
            }
            else
            {
                // A fresh function has no blocks to reuse, so both temp IO blocks stay null and
                // GetIOBlock receives null for them.
                tempInstrF = new ValtaRa.InstrumentFunction();
            }

            // Each source field is copied only when it is non-null, so a null field on instr
            // leaves the value already on an existing function untouched.
            if (instr.PositionID != null)
            {
                tempInstrF.PositionID = instr.PositionID;
            }
            if (instr.PositionName != null)
            {
                // A name of exactly 50 characters is accepted; 51 characters throws a localized
                // ApplicationException, looked up by key with the English text as the default.
                if (instr.PositionName.Length > 50)
                {
                    throw new System.ApplicationException(TalbedexLang.LangMan.GetuniversalText("ERR_INVALID_POSITIONNAME", "Position Name is too long, max 50 characters is allowed in ELVILIX"));
                }
                else
                {
                    tempInstrF.PositionName = instr.PositionName;
                }
            }
            if (instr.PositionLocation != null)
            {
                // Same 50-character limit as the position name, with its own message key.
                if (instr.PositionLocation.Length > 50)
                {
                    throw new System.ApplicationException(TalbedexLang.LangMan.GetuniversalText("ERR_INVALID_POSITIONLOCATION", "Position Location is too long, max 50 characters is allowed in ELVILIX"));
                }
                else
                {
                    tempInstrF.PositionLocation = instr.PositionLocation;
                }
            }
            if (instr.PositionWorkorder != null)
            {
                // The workorder follows the same 50-character rule.
                if (instr.PositionWorkorder.Length > 50)
                {
                    throw new System.ApplicationException(TalbedexLang.LangMan.GetuniversalText("ERR_INVALID_WORKORDER", "Workorder is too long, max 50 characters is allowed in ELVILIX"));
                }
                else
                {
                    tempInstrF.PositionWorkorder = instr.PositionWorkorder;
                }
            }
            // The plant path is copied when AppSettings is null or when IncludePlantPath is set;
            // otherwise PositionPlant keeps its old value.
            if (tempInstrF.AppSettings == null || tempInstrF.AppSettings.IncludePlantPath) //Only if Plant is included in PositionID
            {
                if (instr.PositionPath != null)
                {
                   // TrimStart removes every leading occurrence of the separator. For example,
                   // with '/' as separator, "//Plant/Area" becomes "Plant/Area"; separators inside
                   // the path stay.
                   tempInstrF.PositionPlant = instr.PositionPath.TrimStart(instr.PositionPathSeparator); 
                }
            }
            if (instr.DeviceID != null)
            {
                tempInstrF.DeviceID = instr.DeviceID;
            }
            if (instr.DeviceSerialNumber != null)
            {
                // The device serial number has a tighter limit: 25 characters pass, and 26 throw.
                if (instr.DeviceSerialNumber.Length > 25)
                {
                    throw new System.ApplicationException(TalbedexLang.LangMan.GetuniversalText("ERR_INVALID_DEVICESERIALNUMBER", "Device Serial Number is too long, max 25 characters is allowed in ELVILIX"));
                }
                else
                {
                    tempInstrF.DeviceSerialNumber = instr.DeviceSerialNumber;
                }
            }
            if (instr.DeviceModel != null)
            {
                tempInstrF.DeviceModel = instr.DeviceModel;
            }
            if (instr.DeviceModelManufacturer != null)
            {
                tempInstrF.DeviceModelManufacturer = instr.DeviceModelManufacturer;
            }
            // FunctionName is stored in Name, under the 50-character limit.
            if (instr.FunctionName != null)
            {
                if (instr.FunctionName.Length > 50)
                {
                    throw new System.ApplicationException(TalbedexLang.LangMan.GetuniversalText("ERR_INVALID_FUNCTIONNAME", "Function Name is too long, max 50 characters is allowed in ELVILIX"));
                }
                else
                {
                    tempInstrF.Name = instr.FunctionName;
                }
            }
            if (instr.ChannelName != null)
            {
                // ChannelName is stored as Abbrn and may hold at most 10 characters, so "FT-101-A"
                // (8) passes and "FT-101-ABCD" (11) throws.
                if (instr.ChannelName.Length > 10)
                {
                    throw new System.ApplicationException(TalbedexLang.LangMan.GetuniversalText("ERR_INVALID_CHANNELNAME", "Channel Name (Function Abbreviation) is too long, max 10 characters is allowed in ELVILIX"));
                }
                else
                {
                    tempInstrF.Abbrn = instr.ChannelName;
                }
            }
            if (instr.SensorSerialNumber != null)
            {
                // The sensor serial number is limited to 50 characters and stored as
                // DeviceSensorSerialNumber.
                if (instr.SensorSerialNumber.Length > 50)
                {
                    throw new System.ApplicationException(TalbedexLang.LangMan.GetuniversalText("ERR_INVALID_SENSORSERIALNUMBER", "Sensor Serial Number is too long, max 50 characters is allowed in ELVILIX"));
                }
                else
                {
                    tempInstrF.DeviceSensorSerialNumber = instr.SensorSerialNumber;
                }
            }
            // Unlike the fields above, ChannelNumber has no null test and is always overwritten
            // from FunctionNumber.
            tempInstrF.ChannelNumber = instr.FunctionNumber;
            // User defined device fields
            if (instr.UserDefinedDeviceFields != null && instr.UserDefinedDeviceFields.Count > 0)
            {
                // Device free fields by number: 1 to 5 are the text fields UFTEXT1 to UFTEXT5, and
                // 6 to 10 are the boolean fields UFBOOLEAN1 to UFBOOLEAN5. A field that is not
                // visible for "DEVICE" is not touched, so it keeps its old value.
                if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFTEXT1", null))
                {
                    // A missing entry or a null Value gives null. A non-string Value makes the
                    // (string) cast throw InvalidCastException.
                    object fieldValue = instr.UserDefinedDeviceFields.GetByNumber(1) == null ? null : instr.UserDefinedDeviceFields.GetByNumber(1).Value;
                    tempInstrF.DeviceUFText1 = fieldValue == null ? null : (string)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFTEXT2", null))
                {
                    object fieldValue = instr.UserDefinedDeviceFields.GetByNumber(2) == null ? null : instr.UserDefinedDeviceFields.GetByNumber(2).Value;
                    tempInstrF.DeviceUFText2 = fieldValue == null ? null : (string)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFTEXT3", null))
                {
                    object fieldValue = instr.UserDefinedDeviceFields.GetByNumber(3) == null ? null : instr.UserDefinedDeviceFields.GetByNumber(3).Value;
                    tempInstrF.DeviceUFText3 = fieldValue == null ? null : (string)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFTEXT4", null))
                {
                    object fieldValue = instr.UserDefinedDeviceFields.GetByNumber(4) == null ? null : instr.UserDefinedDeviceFields.GetByNumber(4).Value;
                    tempInstrF.DeviceUFText4 = fieldValue == null ? null : (string)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFTEXT5", null))
                {
                    object fieldValue = instr.UserDefinedDeviceFields.GetByNumber(5) == null ? null : instr.UserDefinedDeviceFields.GetByNumber(5).Value;
                    tempInstrF.DeviceUFText5 = fieldValue == null ? null : (string)fieldValue;
                }
                // Boolean slots start at number 6, so UFBOOLEAN1 reads entry 6. A missing or null
                // entry becomes false, and a non-bool Value makes the unboxing cast throw.
                if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFBOOLEAN1", null))
                {
                    object fieldValue = instr.UserDefinedDeviceFields.GetByNumber(6) == null ? null : instr.UserDefinedDeviceFields.GetByNumber(6).Value;
                    tempInstrF.DeviceUFCheck1 = fieldValue == null ? false : (bool)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFBOOLEAN2", null))
                {
                    object fieldValue = instr.UserDefinedDeviceFields.GetByNumber(7) == null ? null : instr.UserDefinedDeviceFields.GetByNumber(7).Value;
                    tempInstrF.DeviceUFCheck2 = fieldValue == null ? false : (bool)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFBOOLEAN3", null))
                {
                    object fieldValue = instr.UserDefinedDeviceFields.GetByNumber(8) == null ? null : instr.UserDefinedDeviceFields.GetByNumber(8).Value;
                    tempInstrF.DeviceUFCheck3 = fieldValue == null ? false : (bool)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFBOOLEAN4", null))
                {
                    object fieldValue = instr.UserDefinedDeviceFields.GetByNumber(9) == null ? null : instr.UserDefinedDeviceFields.GetByNumber(9).Value;
                    tempInstrF.DeviceUFCheck4 = fieldValue == null ? false : (bool)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("DEVICE", "UFBOOLEAN5", null))
                {
                    object fieldValue = instr.UserDefinedDeviceFields.GetByNumber(10) == null ? null : instr.UserDefinedDeviceFields.GetByNumber(10).Value;
                    tempInstrF.DeviceUFCheck5 = fieldValue == null ? false : (bool)fieldValue;
                }
            }
            // User defined instrument fields
            if (instr.UserDefinedFunctionFields != null && instr.UserDefinedFunctionFields.Count > 0)
            {
                // Function free fields use the same 1 to 10 numbering, checked against the "FUNC"
                // visibility category and written to the Instrument* properties.
                if (instrumentServices.IsFreeFieldVisible("FUNC", "UFTEXT1", null))
                {
                    object fieldValue = instr.UserDefinedFunctionFields.GetByNumber(1) == null ? null : instr.UserDefinedFunctionFields.GetByNumber(1).Value;
                    tempInstrF.InstrumentUFText1 = fieldValue == null ? null : (string)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("FUNC", "UFTEXT2", null))
                {
                    object fieldValue = instr.UserDefinedFunctionFields.GetByNumber(2) == null ? null : instr.UserDefinedFunctionFields.GetByNumber(2).Value;
                    tempInstrF.InstrumentUFText2 = fieldValue == null ? null : (string)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("FUNC", "UFTEXT3", null))
                {
                    object fieldValue = instr.UserDefinedFunctionFields.GetByNumber(3) == null ? null : instr.UserDefinedFunctionFields.GetByNumber(3).Value;
                    tempInstrF.InstrumentUFText3 = fieldValue == null ? null : (string)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("FUNC", "UFTEXT4", null))
                {
                    object fieldValue = instr.UserDefinedFunctionFields.GetByNumber(4) == null ? null : instr.UserDefinedFunctionFields.GetByNumber(4).Value;
                    tempInstrF.InstrumentUFText4 = fieldValue == null ? null : (string)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("FUNC", "UFTEXT5", null))
                {
                    object fieldValue = instr.UserDefinedFunctionFields.GetByNumber(5) == null ? null : instr.UserDefinedFunctionFields.GetByNumber(5).Value;
                    tempInstrF.InstrumentUFText5 = fieldValue == null ? null : (string)fieldValue;
                }
                // UFBOOLEAN1 for functions reads entry 6, and a null there maps to false.
                if (instrumentServices.IsFreeFieldVisible("FUNC", "UFBOOLEAN1", null))
                {
                    object fieldValue = instr.UserDefinedFunctionFields.GetByNumber(6) == null ? null : instr.UserDefinedFunctionFields.GetByNumber(6).Value;
                    tempInstrF.InstrumentUFCheck1 = fieldValue == null ? false : (bool)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("FUNC", "UFBOOLEAN2", null))
                {
                    object fieldValue = instr.UserDefinedFunctionFields.GetByNumber(7) == null ? null : instr.UserDefinedFunctionFields.GetByNumber(7).Value;
                    tempInstrF.InstrumentUFCheck2 = fieldValue == null ? false : (bool)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("FUNC", "UFBOOLEAN3", null))
                {
                    object fieldValue = instr.UserDefinedFunctionFields.GetByNumber(8) == null ? null : instr.UserDefinedFunctionFields.GetByNumber(8).Value;
                    tempInstrF.InstrumentUFCheck3 = fieldValue == null ? false : (bool)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("FUNC", "UFBOOLEAN4", null))
                {
                    object fieldValue = instr.UserDefinedFunctionFields.GetByNumber(9) == null ? null : instr.UserDefinedFunctionFields.GetByNumber(9).Value;
                    tempInstrF.InstrumentUFCheck4 = fieldValue == null ? false : (bool)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("FUNC", "UFBOOLEAN5", null))
                {
                    object fieldValue = instr.UserDefinedFunctionFields.GetByNumber(10) == null ? null : instr.UserDefinedFunctionFields.GetByNumber(10).Value;
                    tempInstrF.InstrumentUFCheck5 = fieldValue == null ? false : (bool)fieldValue;
                }
            }
            // User position fields
            if (instr.UserDefinedPositionFields != null && instr.UserDefinedPositionFields.Count > 0)
            {
                // Position free fields repeat the same numbering under the "POSITION" category and
                // go to the Position* properties.
                if (instrumentServices.IsFreeFieldVisible("POSITION", "UFTEXT1", null))
                {
                    object fieldValue = instr.UserDefinedPositionFields.GetByNumber(1) == null ? null : instr.UserDefinedPositionFields.GetByNumber(1).Value;
                    tempInstrF.PositionUFText1 = fieldValue == null ? null : (string)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("POSITION", "UFTEXT2", null))
                {
                    object fieldValue = instr.UserDefinedPositionFields.GetByNumber(2) == null ? null : instr.UserDefinedPositionFields.GetByNumber(2).Value;
                    tempInstrF.PositionUFText2 = fieldValue == null ? null : (string)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("POSITION", "UFTEXT3", null))
                {
                    object fieldValue = instr.UserDefinedPositionFields.GetByNumber(3) == null ? null : instr.UserDefinedPositionFields.GetByNumber(3).Value;
                    tempInstrF.PositionUFText3 = fieldValue == null ? null : (string)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("POSITION", "UFTEXT4", null))
                {
                    object fieldValue = instr.UserDefinedPositionFields.GetByNumber(4) == null ? null : instr.UserDefinedPositionFields.GetByNumber(4).Value;
                    tempInstrF.PositionUFText4 = fieldValue == null ? null : (string)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("POSITION", "UFTEXT5", null))
                {
                    object fieldValue = instr.UserDefinedPositionFields.GetByNumber(5) == null ? null : instr.UserDefinedPositionFields.GetByNumber(5).Value;
                    tempInstrF.PositionUFText5 = fieldValue == null ? null : (string)fieldValue;
                }
                // The position boolean fields start at entry 6, as in the other two groups.
                if (instrumentServices.IsFreeFieldVisible("POSITION", "UFBOOLEAN1", null))
                {
                    object fieldValue = instr.UserDefinedPositionFields.GetByNumber(6) == null ? null : instr.UserDefinedPositionFields.GetByNumber(6).Value;
                    tempInstrF.PositionUFCheck1 = fieldValue == null ? false : (bool)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("POSITION", "UFBOOLEAN2", null))
                {
                    object fieldValue = instr.UserDefinedPositionFields.GetByNumber(7) == null ? null : instr.UserDefinedPositionFields.GetByNumber(7).Value;
                    tempInstrF.PositionUFCheck2 = fieldValue == null ? false : (bool)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("POSITION", "UFBOOLEAN3", null))
                {
                    object fieldValue = instr.UserDefinedPositionFields.GetByNumber(8) == null ? null : instr.UserDefinedPositionFields.GetByNumber(8).Value;
                    tempInstrF.PositionUFCheck3 = fieldValue == null ? false : (bool)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("POSITION", "UFBOOLEAN4", null))
                {
                    object fieldValue = instr.UserDefinedPositionFields.GetByNumber(9) == null ? null : instr.UserDefinedPositionFields.GetByNumber(9).Value;
                    tempInstrF.PositionUFCheck4 = fieldValue == null ? false : (bool)fieldValue;
                }
                if (instrumentServices.IsFreeFieldVisible("POSITION", "UFBOOLEAN5", null))
                {
                    object fieldValue = instr.UserDefinedPositionFields.GetByNumber(10) == null ? null : instr.UserDefinedPositionFields.GetByNumber(10).Value;
                    tempInstrF.PositionUFCheck5 = fieldValue == null ? false : (bool)fieldValue;
                }
            }
            // Transmitter branch: it builds both blocks, an optional supply block, the error
            // calculation and either user-defined points or a standard transfer function.
            if (instr is DordaLixInterface.InstrumentXmtr)
            {

                DordaLixInterface.InstrumentXmtr tempInstrXmtr = instr as DordaLixInterface.InstrumentXmtr;
                // The existing input chosen at the start is passed so GetIOBlock can work from it.
                tempInstrF.Input = GetIOBlock(tempInstrXmtr.Input, instrumentServices, tempInputIOBlock);
                // Category and RequiredResolution are overwritten after GetIOBlock returns, so
                // whatever it set for them on the input is replaced with Undefined and NaN.
                tempInstrF.Input.Category = ValtaRa.Constants.Categories.Undefined;
                tempInstrF.Input.RequiredResolution = double.NaN;

                tempInstrF.Output = GetIOBlock(tempInstrXmtr.Output, instrumentServices, tempOutpuIOBlock);
                // A supply block is created only when both the target input and the source input
                // are pressure blocks, the supply unit name is present and the supply value is
                // above zero. A supply of 0 or below leaves Supply as it was.
                if (tempInstrF.Input is ValtaRa.IOBlockPressure
                    && tempInstrXmtr.Input is DordaLixInterface.IOBlockPressure
                    && (tempInstrXmtr.Input as DordaLixInterface.IOBlockPressure).SensorSupplyUnit != null
                    && (tempInstrXmtr.Input as DordaLixInterface.IOBlockPressure).SensorSupply > 0)
                {
                    // The supply block has no data IO method and an undefined category.
                    tempInstrF.Supply = new ValtaRa.IOBlockElectrical();
                    tempInstrF.Supply.Category = ValtaRa.Constants.Categories.Undefined;
                    tempInstrF.Supply.DataIOMethod = ValtaRa.Constants.IOMethods.None;
                    tempInstrF.Supply.Range = new ValtaRa.Range();
                    // The unit name is looked up as a known unit code first.
                    ValtaRa.Constants.Units tempUnit = GetUnitCodeByName((tempInstrXmtr.Input as DordaLixInterface.IOBlockPressure).SensorSupplyUnit);
                    if (tempUnit != ValtaRa.Constants.Units.UNDEFINED)
                    {
                        // A known unit takes its full data from instrumentServices.
                        tempInstrF.Supply.Range.Unit = instrumentServices.GetUnitData((int)tempUnit);
                    }
                    else
                    {
                        // An unknown unit name is kept as text in a new MeasUnit of quantity
                        // Other, with the constants 1 and 0 and Int32.MinValue in the remaining
                        // slots.
                        tempInstrF.Supply.Range.Unit = new ValtaRa.MeasUnit((int)ValtaRa.Constants.Quantities.Other, Int32.MinValue, (tempInstrXmtr.Input as DordaLixInterface.IOBlockPressure).SensorSupplyUnit, (double)1, (double)0, Int32.MinValue);
                    }
                    // Low and High take the same supply value, so the range is a single point; a
                    // supply of 24 gives 24 to 24.
                    tempInstrF.Supply.Range.Low = new ValtaRa.Value((tempInstrXmtr.Input as DordaLixInterface.IOBlockPressure).SensorSupply, ValtaRa.Value.UseAwayFromZeroRounding);
                    tempInstrF.Supply.Range.High = new ValtaRa.Value((tempInstrXmtr.Input as DordaLixInterface.IOBlockPressure).SensorSupply, ValtaRa.Value.UseAwayFromZeroRounding);
                }
                // OUTPUT is the default and stays when ErrorCalcSide matches none of the three
                // sides tested below.
                ValtaRa.ErrCalculation.ReferenceSides tempReferenceSide = ValtaRa.ErrCalculation.ReferenceSides.OUTPUT;
                if ((instr as DordaLixInterface.InstrumentXmtr).CalibrationProcedure.ErrorCalcSide == DordaLixInterface.ProcedureBase.ErrorCalcSides.Input)
                {
                    tempReferenceSide = ValtaRa.ErrCalculation.ReferenceSides.INPUT;
                }
                else if ((instr as DordaLixInterface.InstrumentXmtr).CalibrationProcedure.ErrorCalcSide == DordaLixInterface.ProcedureBase.ErrorCalcSides.Output)
                {
                    tempReferenceSide = ValtaRa.ErrCalculation.ReferenceSides.OUTPUT;
                }
                else if ((instr as DordaLixInterface.InstrumentXmtr).CalibrationProcedure.ErrorCalcSide == DordaLixInterface.ProcedureBase.ErrorCalcSides.Sensor)
                {
                    tempReferenceSide = ValtaRa.ErrCalculation.ReferenceSides.Sensor;
                }
                // Only these four error types create an ErrCalculation. Any other type leaves
                // ErrCalculation as it was: unchanged on an existing function, unset on a new one.
                switch ((instr as DordaLixInterface.InstrumentXmtr).CalibrationProcedure.ErrorType)
                {
                    case DordaLixInterface.ProcedureBase.ErrorTypes.Absolute:
                        tempInstrF.ErrCalculation = new ValtaRa.ErrCalculation(tempInstrF, tempReferenceSide, ValtaRa.Constants.MeasErrorTypes.Absolute);
                        break;
                    case DordaLixInterface.ProcedureBase.ErrorTypes.Relative:
                        tempInstrF.ErrCalculation = new ValtaRa.ErrCalculation(tempInstrF, tempReferenceSide, ValtaRa.Constants.MeasErrorTypes.Relative);
                        break;
                    case DordaLixInterface.ProcedureBase.ErrorTypes.PercentOfReading:
                        tempInstrF.ErrCalculation = new ValtaRa.ErrCalculation(tempInstrF, tempReferenceSide, ValtaRa.Constants.MeasErrorTypes.PercentOfReading);
                        break;
                    case DordaLixInterface.ProcedureBase.ErrorTypes.Independent:
                        tempInstrF.ErrCalculation = new ValtaRa.ErrCalculation(tempInstrF, tempReferenceSide, ValtaRa.Constants.MeasErrorTypes.Independent);
                        break;
                    default: break;
                }
                // A free transfer function becomes a list of user-defined calibration points, and
                // its interpolation mode is cast straight across by enum value.
                if ((instr as DordaLixInterface.InstrumentXmtr).TransferFunction is DordaLixInterface.TransferFunctionFree)
                {
                    tempInstrF.Relationship = new ValtaRa.TrUserDefinedCalPoints();
                    (tempInstrF.Relationship as ValtaRa.TrUserDefinedCalPoints).InterpolationMode = (ValtaRa.Constants.InterpolationModes)(((instr as DordaLixInterface.InstrumentXmtr).TransferFunction as DordaLixInterface.TransferFunctionFree).InterpolationMode);
                    (tempInstrF.Relationship as ValtaRa.TrUserDefinedCalPoints).TransferFunctionPoints = new ArrayList();
                    // Each point holds fractions of the span. A value is fraction × (High − Low) +
                    // Low, so input 0.25 on a 4 to 20 range gives 0.25 × 16 + 4 = 8.
                    foreach (DordaLixInterface.TransferPoint pt in ((instr as DordaLixInterface.InstrumentXmtr).TransferFunction as DordaLixInterface.TransferFunctionFree).TransferPoints)
                    {
                        ValtaRa.ResultPointXmtr tempResPointXmtr = new ValtaRa.ResultPointXmtr();
                        tempResPointXmtr.InputVar = new ValtaRa.Variable();
                        // The computed double is turned into a string and parsed into a Value with
                        // away-from-zero rounding.
                        tempResPointXmtr.InputVar.Value = new ValtaRa.Value((pt.Input * ((instr as DordaLixInterface.InstrumentXmtr).Input.High - (instr as DordaLixInterface.InstrumentXmtr).Input.Low) + (instr as DordaLixInterface.InstrumentXmtr).Input.Low).ToString(), ValtaRa.Value.UseAwayFromZeroRounding);
                        // The value is read into a local, cut to 6 significant numbers and written
                        // back, so the cut lands on InputVar.Value.
                        if (tempResPointXmtr.InputVar.Value.SignificantNumbers > 6) // value is too precise for TransferPoint, as it is up to 6 decimals, using the same Sig number as for TransferPoint
                        {
                            ValtaRa.Value tempValue = tempResPointXmtr.InputVar.Value;
                            tempValue.SignificantNumbers = 6;
                            tempResPointXmtr.InputVar.Value = tempValue;
                        }
                        tempResPointXmtr.OutputVar = new ValtaRa.Variable();
                        // Output points are scaled the same way against the transmitter's output
                        // range; 0.5 on 0 to 100 gives 50.
                        tempResPointXmtr.OutputVar.Value = new ValtaRa.Value((pt.Output * ((instr as DordaLixInterface.InstrumentXmtr).Output.High - (instr as DordaLixInterface.InstrumentXmtr).Output.Low) + (instr as DordaLixInterface.InstrumentXmtr).Output.Low).ToString(), ValtaRa.Value.UseAwayFromZeroRounding);
                        // The same 6-significant-number cap applies to the output side.
                        if (tempResPointXmtr.OutputVar.Value.SignificantNumbers > 6)// value is too precise for TransferPoint, as it is up to 6 decimals, using the same Sig number as for TransferPoint
                        {
                            ValtaRa.Value tempValue = tempResPointXmtr.OutputVar.Value;
                            tempValue.SignificantNumbers = 6;
                            tempResPointXmtr.OutputVar.Value = tempValue;
                        }
                        (tempInstrF.Relationship as ValtaRa.TrUserDefinedCalPoints).TransferFunctionPoints.Add(tempResPointXmtr);
                    }
                }
                else
                {
                    // Any transfer function that is not free is read as TransferFunctionFixed, and
                    // its Function picks the standard type.
                    switch (((instr as DordaLixInterface.InstrumentXmtr).TransferFunction as DordaLixInterface.TransferFunctionFixed).Function)
                    {
                        case DordaLixInterface.TransferFunctions.Linear: tempInstrF.Relationship = new ValtaRa.StandardTransferFunction(ValtaRa.Constants.TrFunTypes.Linear); break;
                        case DordaLixInterface.TransferFunctions.Power: tempInstrF.Relationship = new ValtaRa.StandardTransferFunction(ValtaRa.Constants.TrFunTypes.Power); break;
                        case DordaLixInterface.TransferFunctions.SquarRoot: tempInstrF.Relationship = new ValtaRa.StandardTransferFunction(ValtaRa.Constants.TrFunTypes.SquarRoot); break;
                        case DordaLixInterface.TransferFunctions.Logarithmic: tempInstrF.Relationship = new ValtaRa.StandardTransferFunction(ValtaRa.Constants.TrFunTypes.Logarithmic); break;
                        case DordaLixInterface.TransferFunctions.Exponential: tempInstrF.Relationship = new ValtaRa.StandardTransferFunction(ValtaRa.Constants.TrFunTypes.Exponential); break;
                        case DordaLixInterface.TransferFunctions.None: tempInstrF.Relationship = new ValtaRa.StandardTransferFunction(ValtaRa.Constants.TrFunTypes.None); break;
                        // A fixed function outside the six known kinds stops the conversion with
                        // UnknownTransferFunction.
                        default: throw new DordaLixInterface.CommunicationException(((instr as DordaLixInterface.InstrumentXmtr).TransferFunction as DordaLixInterface.TransferFunctionFixed).Function.ToString(), DordaLixInterface.ComStatus.UnknownTransferFunction);
                    }
                }
            }
            else if (instr is DordaLixInterface.InstrumentSwitch)
            {

                // Switch branch: both blocks are built from the source, reusing any existing
                // blocks kept at the start.
                DordaLixInterface.InstrumentSwitch tempInstrSwitch = instr as DordaLixInterface.InstrumentSwitch;
                tempInstrF.Input = GetIOBlock(tempInstrSwitch.Input, instrumentServices, tempInputIOBlock);
                tempInstrF.Output = GetIOBlock(tempInstrSwitch.Output, instrumentServices, tempOutpuIOBlock);
                // Switches always measure error against the input side; ErrorCalcSide is not read
                // here.
                ValtaRa.ErrCalculation.ReferenceSides tempReferenceSide = ValtaRa.ErrCalculation.ReferenceSides.INPUT;

                // Only Absolute, PercentOfReading and Relative map to an ErrCalculation for a
                // switch; any other type leaves it unchanged.
                switch ((instr as DordaLixInterface.InstrumentSwitch).CalibrationProcedure.ErrorType)
                {
                    case DordaLixInterface.ProcedureBase.ErrorTypes.Absolute:
                        tempInstrF.ErrCalculation = new ValtaRa.ErrCalculation(tempInstrF, tempReferenceSide, ValtaRa.Constants.MeasErrorTypes.Absolute);
                        break;
                    case DordaLixInterface.ProcedureBase.ErrorTypes.PercentOfReading:
                        tempInstrF.ErrCalculation = new ValtaRa.ErrCalculation(tempInstrF, tempReferenceSide, ValtaRa.Constants.MeasErrorTypes.PercentOfReading);
                        break;
                    case DordaLixInterface.ProcedureBase.ErrorTypes.Relative:
                        tempInstrF.ErrCalculation = new ValtaRa.ErrCalculation(tempInstrF, tempReferenceSide, ValtaRa.Constants.MeasErrorTypes.Relative);
                        break;
                    default: break;
                }
                // A switch always gets a SwitchTransferFunction, whatever was on an existing
                // function.
                tempInstrF.Relationship = new ValtaRa.SwitchTransferFunction();
            }
            else if (instr is DordaLixInterface.InstrumentWeighing)
            {
                // Weighing branch: the input comes from the source, and the output is kept or
                // built from that same input.
                DordaLixInterface.InstrumentWeighing tempInstrWeight = instr as DordaLixInterface.InstrumentWeighing;
                tempInstrF.Input = GetIOBlock(tempInstrWeight.Input, instrumentServices, tempInputIOBlock);
                // With an existing function, Output stays the block it already holds, because
                // tempInstrF and instFunc are one object.
                if (instFunc != null)
                {
                    tempInstrF.Output = instFunc.Output;
                }
                else
                {
                    // A new function builds its output from the source's input block too, and
                    // tempOutpuIOBlock is null on this path. The result is then marked as Weight.
                    tempInstrF.Output = GetIOBlock(tempInstrWeight.Input, instrumentServices, tempOutpuIOBlock);
                    tempInstrF.Output.Category = ValtaRa.Constants.Categories.Weight;
                }
                // OUTPUT is the default; a Sensor side is not mapped here and leaves OUTPUT.
                ValtaRa.ErrCalculation.ReferenceSides tempReferenceSide = ValtaRa.ErrCalculation.ReferenceSides.OUTPUT;
                if ((instr as DordaLixInterface.InstrumentWeighing).CalibrationProcedure.ErrorCalcSide == DordaLixInterface.ProcedureBase.ErrorCalcSides.Input)
                {
                    tempReferenceSide = ValtaRa.ErrCalculation.ReferenceSides.INPUT;
                }
                else if ((instr as DordaLixInterface.InstrumentWeighing).CalibrationProcedure.ErrorCalcSide == DordaLixInterface.ProcedureBase.ErrorCalcSides.Output)
                {
                    tempReferenceSide = ValtaRa.ErrCalculation.ReferenceSides.OUTPUT;
                }
                switch ((instr as DordaLixInterface.InstrumentWeighing).CalibrationProcedure.ErrorType)
                {
                    // Weighing accepts PercentOfSpan, ConformityMaxValue and Absolute only.
                    case DordaLixInterface.ProcedureBase.ErrorTypes.PercentOfSpan:
                        tempInstrF.ErrCalculation = new ValtaRa.ErrCalculation(tempInstrF, tempReferenceSide, ValtaRa.Constants.MeasErrorTypes.PercentOfSpan);
                        break;
                    case DordaLixInterface.ProcedureBase.ErrorTypes.ConformityMaxValue:
                        tempInstrF.ErrCalculation = new ValtaRa.ErrCalculation(tempInstrF, tempReferenceSide, ValtaRa.Constants.MeasErrorTypes.ConformityMaxValue);
                        break;
                    case DordaLixInterface.ProcedureBase.ErrorTypes.Absolute:
                        tempInstrF.ErrCalculation = new ValtaRa.ErrCalculation(tempInstrF, tempReferenceSide, ValtaRa.Constants.MeasErrorTypes.Absolute);
                        break;
                    // Unlike the transmitter and switch branches, any other error type throws
                    // CommunicationException with UnknownErrorType.
                    default: throw new DordaLixInterface.CommunicationException((instr as DordaLixInterface.InstrumentWeighing).CalibrationProcedure.ErrorType.ToString(), DordaLixInterface.ComStatus.UnknownErrorType);
                }
                // Weighing instruments always get a linear standard transfer function.
                tempInstrF.Relationship = new ValtaRa.StandardTransferFunction(ValtaRa.Constants.TrFunTypes.Linear);

            }
            else if (instr is DordaLixInterface.InstrumentCheckList)
            {
                // Checklist branch: only an input block is built, reset like the transmitter
                // input, and no error calculation or relationship is set.
                DordaLixInterface.InstrumentCheckList tempInstrCheck = instr as DordaLixInterface.InstrumentCheckList;
                tempInstrF.Input = GetIOBlock(tempInstrCheck.Input, instrumentServices, tempInputIOBlock);
                tempInstrF.Input.Category = ValtaRa.Constants.Categories.Undefined;
                tempInstrF.Input.RequiredResolution = double.NaN;
                // A checklist has no output, so any output on an existing function is dropped.
                tempInstrF.Output = null;

            }
            // An instrument of any other type returns with only the shared identity and free
            // fields set, and its blocks are left as they were.
            return tempInstrF;

		}
		
	}
}
