/*
 * Builds calibrator messages by hand and runs them through AppData.DeviceDataConv in both
 * directions. The first direction turns info replies into the application's Calibrator. The second
 * sends a transmitter procedure out as messages and reads it back with one run of results. The
 * last case is a procedure with a transfer function the conversion cannot take. Errors are
 * gathered through a list's Add passed as the callback, so each test can assert none or exactly
 * one. The class shares an xUnit collection with ConvTests, which changes Conv's static code page,
 * so the two never run in parallel.
 */
using System.Collections.Generic;
using Conversion;
using IPC;
using ValtaRa;
using Xunit;
using Constants = ValtaRa.Constants;
using Range = ValtaRa.Range;

namespace Ipc.Tests
{
    /// <summary>
    /// The data paths of the calibrator connection that need no mailslot: the messages as the
    /// connection builds and reads them, and AppData's conversions to the application's objects.
    /// </summary>
    [Collection("Conv code page")]
    public class CalibratorDataTests
    {
        /// <summary>
        /// Builds one text reply. Byte 1 holds the item id, byte 2 the text length, and the text
        /// starts at byte 3, so "PC106" puts 5 in byte 2 and fills bytes 3 to 7.
        /// </summary>
        static Message Item(CalibInfo item, string text)
        {
            Message msg = new Message(MessageId.IPCM_CALINFO);
            msg.info[1] = (sbyte)(byte)item;
            msg.info[2] = (sbyte)text.Length;
            Conv.SetString(msg.info, 3, text.Length, text);
            return msg;
        }

        /// <summary>
        /// The resolution is the number of decimals the value carries, so V(4, 3) is 4.000 mA.
        /// </summary>
        static Value V(double reading, int resolution)
        {
            return new Value(reading, resolution, true);
        }

        [Fact]
        public void CalibratorInfoRepliesBecomeTheCalibrator()
        {
            CalibratorInfoDef info = new CalibratorInfoDef(1);
            info.CalibId = 10010600;
            info.Add(Item(CalibInfo.CALIBR_INFO_MANR, "Vellelia"));
            info.Add(Item(CalibInfo.CALIBR_INFO_MODEL, "PC106"));
            info.Add(Item(CalibInfo.CALIBR_INFO_SN, "12345"));
            info.Add(Item(CalibInfo.CALIBR_INFO_VER, "2.10"));
            Message options = new Message(MessageId.IPCM_CALINFO);
            // Not every item is text: the options reply carries a 32-bit int at byte 2, and the
            // free memory reply a 16-bit short there, with no length byte.
            options.info[1] = (sbyte)CalibInfo.CALIBR_INFO_OPTIONS;
            Conv.SetInt(options.info, 2, 0x21);
            info.Add(options);
            Message memory = new Message(MessageId.IPCM_CALINFO);
            memory.info[1] = (sbyte)CalibInfo.CALIBR_INFO_FREEMEM;
            Conv.SetShort(memory.info, 2, 300);
            info.Add(memory);
            Message module = new Message(MessageId.IPCM_MEAS_MODULE_DEF);
            // The module fields sit back to back at fixed offsets, each offset being the previous
            // one plus its width: text at 1 (10 bytes), 11 (16 bytes) and 27 (8 bytes), then a
            // short at 35.
            Conv.SetString(module.info, 1, 10, "M-77");
            Conv.SetString(module.info, 11, 16, "EXT100");
            Conv.SetString(module.info, 27, 8, "20240115");
            Conv.SetShort(module.info, 35, 365);
            info.Modules.Add(new MeasModuleDef(module));

            List<IpcmError> errors = new List<IpcmError>();
            // errors.Add is the error callback, so any problem the conversion reports is collected
            // in the list checked next.
            ValtaRa.Calibrator calr = AppData.DeviceDataConv(info, errors.Add);

            Assert.Empty(errors);
            // ToString gives the model followed by the serial number in brackets.
            Assert.Equal("PC106 [12345]", calr.ToString());
            // ModelCode comes from CalibId, and the options and memory read back as the unsigned
            // 0x21 and 300 written above.
            Assert.Equal(("Vellelia", "2.10", 0x21u, 300u, 10010600u), (calr.Manufacturer, calr.EmbdSoftVersion, calr.Options, calr.Memory, calr.ModelCode));
            Module mod = (Module)calr.IOModules[0];
            Assert.Equal(("M-77", "EXT100"), (mod.SerialNbr, mod.Model.Model));
            Assert.NotNull(mod.DueCaln);
            // IPC.Calibrator reads the same info and maps the manufacturer text to the VELLELIA
            // id.
            Assert.Equal(IPC.Calibrator.Manufacturers.VELLELIA, new IPC.Calibrator(info).ManufacturerID);
        }

        /// <summary>
        /// A transmitter goes to the calibrator as messages and comes back read from the same
        /// messages, with one as-left run, as an event result.
        /// </summary>
        [Fact]
        public void TransmitterSentAndReadBackWithItsResults()
        {
            InstrumentFunction function = new InstrumentFunction(1);
            function.PositionID = "PT-101";
            function.DeviceID = "D-7";
            function.PositionName = "Boiler feed";
            function.ChannelNumber = 2;
            function.Input = new IOBlockPressure(1, new Range(Unit.bar, V(0, 2), V(10, 2)));
            function.Input.DataIOMethod = Constants.IOMethods.CONTROLLED;
            function.Output = new IOBlockElectrical(2, new Range(Unit.mA, V(4, 3), V(20, 3)));
            function.Output.DataIOMethod = Constants.IOMethods.MEASURED;
            function.Relationship = new StandardTransferFunction(Constants.TrFunTypes.Linear);
            CalnProcedureXmtr xmtr = new CalnProcedureXmtr(function, 1, "xmtr", Constants.ScalabilityModes.Fixed);
            xmtr.AddCalnPnt(new CalnPoint(0.0));
            xmtr.AddCalnPnt(new CalnPoint(5.0));
            xmtr.AddCalnPnt(new CalnPoint(10.0));
            // The limits are built from the function's error calculation and its input and output
            // blocks; only the constant reject limit is set, and it is checked after the round
            // trip.
            xmtr.ErrLimits = new MaximumErrorLimits(null, function.ErrCalculation, function.Input, function.Output);
            xmtr.ErrLimits.RejectIfConstant = V(0.5, 2);
            // DeviceDataConv takes the procedure by ref, and a ref argument must be a variable of
            // exactly the parameter's type, so the transmitter is held as a CalnProcedure.
            CalnProcedure procedure = xmtr;
            CalibratorInfoDef info = new CalibratorInfoDef(1);
            List<IpcmError> errors = new List<IpcmError>();

            // The returned definition and its parts convert explicitly to Message. The
            // calibrator-side Def types below are built from those messages, as if they had been
            // received.
            InstrumentDef sent = AppData.DeviceDataConv(ref procedure, ref info, errors.Add, null, null);

            DeviceDataDef device = new DeviceDataDef();
            device.BcpIk = new BCPIK((Message)sent, 1);
            device.Name = new PositionName((Message)sent.Name);
            device.Input = new InputDef((Message)sent.Input);
            // OutputDef needs to know whether the device is a switch, and that is taken from the
            // device built so far.
            device.Output = new OutputDef((Message)sent.Output, device.IsSwitch);
            device.Strategy = new StrategyDef((Message)sent.Strategy);
            device.TestPoint = sent.TestPoints;
            ResultsData run = new ResultsData();
            // An as-left run; the date and time texts come back combined as the repeat's CalnTime,
            // checked below.
            run.Header = new HeaderDataDef { calType = (byte)DataTypeDef.AsLeft, CalDate = "20240115", CalTime = "0930", UsrId = "tech" };
            // xRes and yRes give the input and output decimals, matching the 2 and 3 used for bar
            // and mA.
            run.Results = new ResultsData.ResultList(new ResultDef { X = 5f, Y = 12.1f, xRes = 2, yRes = 3 });
            ResultsCollection results = new ResultsCollection();
            results.Add(run);
            // The read side looks units up by code through the delegate passed below; only bar and
            // mA are in the dictionary, so any other code would throw KeyNotFoundException.
            Dictionary<int, MeasUnit> units = new Dictionary<int, MeasUnit> { { Unit.bar.UnitCode, Unit.bar }, { Unit.mA.UnitCode, Unit.mA } };

            EventResult read = AppData.DeviceDataConv(new InstrumentResultsDef(device, results, info), errors.Add,
                code => units[code], () => null, null);

            Assert.Empty(errors);
            InstrumentFunction back = read.CalnProcedure.InstruFunction;
            Assert.Equal(("PT-101", "D-7", 2, "Boiler feed"), (back.PositionID, back.DeviceID, back.ChannelNumber, back.PositionName));
            Assert.IsType<IOBlockPressure>(back.Input);
            Assert.Equal(("bar", 0.0, 10.0, Constants.IOMethods.CONTROLLED), (back.Input.Unit.Symbol, (double)back.Input.Range.Low, (double)back.Input.Range.High, back.Input.DataIOMethod));
            Assert.Equal(("mA", 4.0, 20.0), (back.Output.Unit.Symbol, (double)back.Output.Range.Low, (double)back.Output.Range.High));
            Assert.Equal(Constants.TrFunTypes.Linear, back.Relationship.TrFunType);
            // The three calibration points come back in their original order: 0, 5 and 10 bar.
            Assert.Equal(new[] { 0.0, 5.0, 10.0 }, new[] { (double)((CalnProcedureXmtr)read.CalnProcedure).CalnPoints[0].Value, (double)((CalnProcedureXmtr)read.CalnProcedure).CalnPoints[1].Value, (double)((CalnProcedureXmtr)read.CalnProcedure).CalnPoints[2].Value });
            Assert.Equal(0.5, (double)read.CalnProcedure.ErrLimits.RejectIfConstant, 6);
            CalnRepeatResult repeat = read.Repeats[0];
            Assert.Equal(Constants.CalnPhases.AsLeft, repeat.CalnPhase);
            Assert.Equal(new System.DateTime(2024, 1, 15, 9, 30, 0), repeat.CalnTime);
            ResultPointXmtr point = (ResultPointXmtr)repeat.ResultPoints[0];
            // Y was the float 12.1f, which widens to about 12.1000004 as a double; the exact match
            // with 12.1 shows the read side yields exactly 12.1.
            Assert.Equal((5.0, 12.1), ((double)point.InputVar.Value, (double)point.OutputVar.Value));
        }

        [Fact]
        public void OutputMethodIsReadBackFromTheOutputMessage()
        {
            // The argument false says the output is not a switch, as IsSwitch does above.
            OutputDef output = new OutputDef(false);
            output.Normal.Unit.Symbol = "mA";
            output.Normal.out_method = 1;

            // out_method must survive being written into the output message and parsed from it
            // again.
            Assert.Equal(1, new OutputDef((Message)output, false).Normal.out_method);
        }

        [Fact]
        public void ProcedureTheCalibratorCannotTakeIsReported()
        {
            InstrumentFunction function = new InstrumentFunction(1);
            function.Input = new IOBlockPressure(1, new Range(Unit.bar, V(0, 2), V(10, 2)));
            function.Output = new IOBlockElectrical(2, new Range(Unit.mA, V(4, 3), V(20, 3)));
            // An Array transfer function is the case the calibrator conversion refuses.
            function.Relationship = new StandardTransferFunction(Constants.TrFunTypes.Array);
            CalnProcedure procedure = new CalnProcedureXmtr(function, 1, "xmtr", Constants.ScalabilityModes.Fixed);
            CalibratorInfoDef info = new CalibratorInfoDef(1);
            List<IpcmError> errors = new List<IpcmError>();

            // The refusal comes back as a null definition plus exactly one reported error, not as
            // an exception.
            Assert.Null(AppData.DeviceDataConv(ref procedure, ref info, errors.Add, null, null));
            Assert.Equal(ErrorId.ERROR_TRANSFER_FUNCTION, Assert.Single(errors).ErrId);
        }
    }
}
