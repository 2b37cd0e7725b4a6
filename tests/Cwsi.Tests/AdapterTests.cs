/*
 * Round-trips DordaLixInterface instruments, results and calibrator info through the CWSI client
 * API DTOs, using adapters from CommonInterfaceAdapterFactory. Each test builds an object, adapts
 * it to a DTO and back, and checks that fields survive, including value resolutions and dates.
 * Results go out through the generic type adapter and come back through the result adapter. One
 * test removes a DTO part before adapting back. The last test shows that calibrator info without
 * dates maps to DateTime.MinValue.
 */
using System;
using System.Collections.Generic;
using DordaLixInterface;
using Vellelia.CWSI.Infrastructure.Adapter.CommonInterface;
using Xunit;
using ClientApi = Vellelia.CWSI.Domain.ClientApi.Entities;

namespace Cwsi.Tests
{
    public class AdapterTests
    {
        [Fact]
        public void TransmitterInstrumentMapsToItsClientApiDtoAndBack()
        {
            // A transmitter with a measured 0 to 10 bar input, a sourced 4 to 20 mA output, a
            // linear transfer function and two test points, the second one named "mid".
            var instrument = new InstrumentXmtr
            {
                PositionID = "PT-101",
                DeviceID = "D-7",
                FunctionName = "Pressure",
                ChannelName = "PT",
                DatabaseKeyID = "42",
                Input = new IOBlockPressure { IOMethod = IOMethods.Measured, Low = new Value(0.0), High = new Value(10.0, 2), Unit = new Unit("bar") },
                Output = new IOBlockElectrical { IOMethod = IOMethods.Sourced, Low = new Value(4.0), High = new Value(20.0), Unit = new Unit("mA") },
                TransferFunction = new TransferFunctionFixed(TransferFunctions.Linear),
                CalibrationProcedure = new ProcedureXmtr
                {
                    ErrorType = ProcedureBase.ErrorTypes.PercentOfSpan,
                    AsFoundRepeatCount = 1,
                    AsLeftRepeatCount = 2,
                    RejectIfConstant = new Value(0.5),
                    TestPoints = new List<TestPoint> { new TestPoint(new Value(0.0)), new TestPoint(new Value(50.0), "mid") },
                    CalibrationDueDate = new DateTime(2027, 3, 1, 12, 0, 0)
                }
            };

            var adapter = CommonInterfaceAdapterFactory.GetInstrumentAdapter();
            var dto = adapter.Adapt(instrument);

            Assert.Equal("PT-101", dto.InstrumentBase.PositionId);
            // The instrument's ChannelName comes out as the DTO's FunctionAbbreviation.
            Assert.Equal("PT", dto.InstrumentBase.FunctionAbbreviation);
            // A transmitter fills only the transmitter part of the DTO; the switch part stays
            // null.
            Assert.NotNull(dto.InstrumentXmtr);
            Assert.Null(dto.InstrumentSwitch);
            Assert.Equal(2, dto.InstrumentXmtr.CalibrationProcedureXmtr.TestPointCollection.Points.Count);

            // Adapting back yields the base instrument type, so IsType checks that a transmitter
            // comes back.
            var back = Assert.IsType<InstrumentXmtr>(adapter.Adapt(dto));
            Assert.Equal("PT-101", back.PositionID);
            Assert.Equal("D-7", back.DeviceID);
            Assert.Equal("PT", back.ChannelName);
            var input = Assert.IsType<IOBlockPressure>(back.Input);
            Assert.Equal(IOMethods.Measured, input.IOMethod);
            Assert.Equal(10.0, input.High.Reading);
            // The resolution 2 given in new Value(10.0, 2) must survive the round trip along with
            // the reading.
            Assert.Equal(2, input.High.Resolution);
            Assert.Equal("bar", input.Unit.Symbol);
            Assert.IsType<IOBlockElectrical>(back.Output);
            // The transfer function must come back as a fixed one holding the same Linear
            // function.
            Assert.Equal(TransferFunctions.Linear, Assert.IsType<TransferFunctionFixed>(back.TransferFunction).Function);
            Assert.Equal(ProcedureBase.ErrorTypes.PercentOfSpan, back.CalibrationProcedure.ErrorType);
            Assert.Equal(2, back.CalibrationProcedure.AsLeftRepeatCount);
            Assert.Equal(0.5, back.CalibrationProcedure.RejectIfConstant.Reading);
            // Test point readings come back in their original order.
            Assert.Equal(new[] { 0.0, 50.0 }, back.CalibrationProcedure.TestPoints.ConvertAll(p => p.Value.Reading));
            Assert.Equal(new DateTime(2027, 3, 1, 12, 0, 0), back.CalibrationProcedure.CalibrationDueDate);
        }

        [Fact]
        public void TransmitterSettingsWithoutAGeneralProcedureStillAdapt()
        {
            var instrument = new InstrumentXmtr
            {
                PositionID = "PT-101",
                ChannelName = "PT",
                Input = new IOBlockPressure { IOMethod = IOMethods.Measured, Low = new Value(0.0), High = new Value(10.0, 2), Unit = new Unit("bar") },
                Output = new IOBlockElectrical { IOMethod = IOMethods.Sourced, Low = new Value(4.0), High = new Value(20.0), Unit = new Unit("mA") },
                TransferFunction = new TransferFunctionFixed(TransferFunctions.Linear),
                CalibrationProcedure = new ProcedureXmtr
                {
                    TestPoints = new List<TestPoint> { new TestPoint(new Value(0.0)), new TestPoint(new Value(50.0)) }
                }
            };
            var adapter = CommonInterfaceAdapterFactory.GetInstrumentAdapter();
            var dto = adapter.Adapt(instrument);
            // Clearing the general procedure part leaves only the transmitter procedure in the
            // DTO.
            dto.InstrumentXmtr.CalibrationProcedureBase = null;

            var back = Assert.IsType<InstrumentXmtr>(adapter.Adapt(dto));

            // The test points are still restored from the transmitter procedure part alone.
            Assert.Equal(new[] { 0.0, 50.0 }, back.CalibrationProcedure.TestPoints.ConvertAll(p => p.Value.Reading));
        }

        [Fact]
        public void ResultKeepsItsRepeatTimesFreeFieldsAndPointsThroughTheDto()
        {
            // An as-found repeat with one text and one float user field and one transmitter point.
            var repeat = new Repeat
            {
                Phase = Repeat.Phases.AsFound,
                CalibrationDate = new DateTime(2026, 5, 4, 10, 30, 0),
                UserDefinedFields = new UserDefinedFieldList { new UserDefinedFieldText(1, "Tag", "A-1"), new UserDefinedFieldFloat(2, "Factor", 1.5f) },
                Points = new List<ResultPointBase> { new ResultPointXmtr { InputValue = new Value(5.0, 2), OutputValue = new Value(12.0) } }
            };
            var result = new Result
            {
                Instrument = new InstrumentXmtr
                {
                    PositionID = "PT-101",
                    Input = new IOBlockPressure { IOMethod = IOMethods.Measured, Low = new Value(0.0), High = new Value(10.0), Unit = new Unit("bar") },
                    Output = new IOBlockElectrical { IOMethod = IOMethods.Sourced, Low = new Value(4.0), High = new Value(20.0), Unit = new Unit("mA") },
                    CalibrationProcedure = new ProcedureXmtr()
                },
                Repeats = new List<Repeat> { repeat }
            };

            // Results go to the DTO through the generic type adapter and come back through the
            // result adapter.
            var dto = CommonInterfaceAdapterFactory.GetTypeAdapter().Adapt<Result, ClientApi.Result>(result);
            var back = CommonInterfaceAdapterFactory.GetResultAdapter().Adapt(dto);

            var backRepeat = Assert.Single(back.Repeats);
            Assert.Equal(new DateTime(2026, 5, 4, 10, 30, 0), backRepeat.CalibrationDate);
            // User fields are read back by their number, 1 and 2, with their text and float values
            // kept.
            Assert.Equal("A-1", backRepeat.UserDefinedFields.GetByNumber(1).Value);
            Assert.Equal(1.5f, backRepeat.UserDefinedFields.GetByNumber(2).Value);
            var point = Assert.IsType<ResultPointXmtr>(Assert.Single(backRepeat.Points));
            Assert.Equal(5.0, point.InputValue.Reading);
            // The input's resolution 2 survives as well as its reading.
            Assert.Equal(2, point.InputValue.Resolution);
            Assert.Equal(12.0, point.OutputValue.Reading);
            Assert.Equal("PT-101", back.Instrument.PositionID);
        }

        [Fact]
        public void CalibratorInfoWithoutDatesAdaptsWithEmptyDates()
        {
            // A DTO carrying only a model and a serial number, with no calibration or due date.
            var calibrator = CommonInterfaceAdapterFactory.GetCalibratorAdapter().Adapt(new ClientApi.CalibratorInfo { Model = "X", SerialNumber = "S-1" });

            Assert.Equal("S-1", calibrator.SerialNumber);
            // Missing dates map to DateTime.MinValue instead of failing the adaptation.
            Assert.Equal(DateTime.MinValue, calibrator.CalibrationDate);
            Assert.Equal(DateTime.MinValue, calibrator.DueDate);
        }
    }
}
