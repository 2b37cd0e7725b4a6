/*
 * Every method is static and keeps no state, and the three DeviceDataConv overloads are told apart
 * by their parameters. The calibrator-info overload builds a ValtaRa.Calibrator with its measuring
 * modules. The results overload checks the BCPIK and input, reuses the first overload for the
 * calibrator info, builds the blocks with Block, picks a switch or transmitter procedure and adds
 * one repeat per run. The procedure overload goes the other way, building a BCPIK and an
 * InstrumentDef and using Input for both blocks. Each overload catches any exception and hands it
 * to Fail.
 */
using System;
using System.Globalization;
using ValtaRa;
using Constants = ValtaRa.Constants;

namespace Conversion
{
	/// <summary>
	/// Converts between the calibrator interface's data (CalibratorInfoDef, InstrumentDef,
	/// InstrumentResultsDef) and the application's objects. The BCPIK carries the application's
	/// own codes: quantity, I/O method and transfer function. A quantity or unit code travels in a
	/// byte as its signed value (qType, MuCode, StdUnit); units are looked up again by code. The
	/// transfer function is one of the standard ones (bits 0x01 to 0x20); bit 0x40 marks a switch.
	/// Dates are yyyyMMdd, times HHmm. Errors go to the error delegate, and the result is null.
	/// </summary>
	public class AppData
	{
		/// <summary>
		/// Eight digits of date; TryDate appends HHmm when a time is given, making twelve digits in
		/// all.
		/// </summary>
		private const string DateFormat = "yyyyMMdd";
		/// <summary>
		/// The transfer function value written for switch procedures. When reading results,
		/// data.IsSwitch decides instead.
		/// </summary>
		private const int SwitchMark = 0x40;

		/// <summary>
		/// Calibrator model, serial number, version, options, memory and measuring modules.
		/// </summary>
		public static ValtaRa.Calibrator DeviceDataConv(CalibratorInfoDef info, AppDataErrorDelegate error)
		{
			try
			{
				ValtaRa.Calibrator calr = new ValtaRa.Calibrator();
				calr.ModelCode = (uint)info.CalibId;
				calr.Model = info.Model;
				calr.Manufacturer = info.Manufacturer;
				calr.SerialNbr = info.Sn;
				calr.EmbdSoftVersion = info.Version;
				calr.Options = (uint)info.Options1;
				calr.Memory = (uint)info.FreeMem;
				// One MeasModule is added per module definition, in the order the calibrator lists
				// them.
				for (int i = 0; i < info.Modules.Count; i++)
				{
					MeasModuleDef def = info.Modules[i];
					MeasModule module = new MeasModule();
					module.SerialNbr = def.Sn;
					module.Model.Model = def.Type;
					DateTime last;
					// A due date is set only when the interval is positive and LastCalibDate
					// parses as an 8-digit date. The empty time selects the date-only format, and
					// the interval counts in days.
					if (def.CalibInterval > 0 && TryDate(def.LastCalibDate, "", out last))
						module.DueCaln = new CalnIntrvlFixed(last, (double)def.CalibInterval, Constants.Units.DAY);
					calr.IOModules.Add(module);
				}
				return calr;
			}
			catch (Exception e)
			{
				// The error delegate is told and null goes back; any partly built calibrator is
				// dropped.
				return Fail<ValtaRa.Calibrator>(error, e);
			}
		}

		/// <summary>
		/// An instrument read from the calibrator, with its results if any, as an event result of
		/// a procedure built from the device data.
		/// </summary>
		public static EventResult DeviceDataConv(InstrumentResultsDef data, AppDataErrorDelegate error,
			GetMeasUnitDelegate getUnit, GetAppSettingsDelegate getSettings, GetPosDevIDByBCPIKDelegate getPosDev)
		{
			try
			{
				BCPIK ik = data.BcpIk;
				// Without a BCPIK or an input definition nothing can be built, so ERROR_NO_DATA is
				// reported before any delegate is called.
				if (ik == null || data.Input == null)
				{
					if (error != null) error(new IpcmError(IPC.ErrorId.ERROR_NO_DATA));
					return null;
				}
				// calr may be null; it is only passed on to getPosDev.
				ValtaRa.Calibrator calr = data.CalibratorInfo != null ? DeviceDataConv(data.CalibratorInfo, error) : null;
				// getPosDev receives the serialized BCPIK. When it returns an instrument, that
				// instrument's position and device ids win over the ones carried in the BCPIK.
				ValtaRa.Instrument ids = getPosDev != null ? getPosDev(ik.SerializeBCPIK(), calr) : null;

				InstrumentFunction fun = new InstrumentFunction();
				fun.PositionID = ids != null ? ids.PositionID : ik.PosId;
				fun.DeviceID = ids != null ? ids.DeviceID : ik.DevId;
				fun.ChannelNumber = ik.ChnlId;
				if (data.Device != null && data.Device.Name != null) fun.PositionName = data.Device.Name.Text;
				if (data.Device != null && data.Device.Info != null)
				{
					fun.DeviceSerialNumber = data.Device.Info.Sn;
					fun.DeviceModel = data.Device.Info.Model;
					fun.DeviceModelManufacturer = data.Device.Info.Manufacturer;
				}
				if (getSettings != null) fun.AppSettings = getSettings();
				// The input block takes its quantity and method codes from the BCPIK, and its
				// range and unit from the calibrator's input definition.
				fun.Input = Block(ik.InQty, ik.IMethod, data.Input.LowB, data.Input.HighB, data.Input.Unit, getUnit);
				// IsSwitch overrides the transfer function code, so a switch is recognised
				// whatever TrFun holds.
				fun.Relationship = new StandardTransferFunction(data.IsSwitch ? Constants.TrFunTypes.Switch : (Constants.TrFunTypes)ik.TrFun);

				CalnProcedure proc;
				OutputDef output = data.Output;
				// The procedure type chosen here also decides the kind of every result point
				// below.
				if (data.IsSwitch)
				{
					IOBlockState state = new IOBlockState(0);
					state.DataIOMethod = (Constants.IOMethods)ik.OMethod;
					if (output != null && output.Switch != null)
					{
						// Without a switch definition the state block keeps its defaults and
						// TestRepeatCount is left unset.
						state.SetPoint = new Value(output.Switch.pointActuating, Value.UseAwayFromZeroRounding);
						state.ReSetPoint = new Value(output.Switch.pointDeactuating, Value.UseAwayFromZeroRounding);
					}
					fun.Output = state;
					CalnProcedureSwitch sw = new CalnProcedureSwitch(fun, 0, "");
					if (output != null && output.Switch != null) sw.TestRepeatCount = output.Switch.TestsNbr;
					proc = sw;
				}
				else
				{
					// For a transmitter, the output block is built only when a normal output
					// definition is present.
					if (output != null && output.Normal != null)
						fun.Output = Block(ik.OutQty, ik.OMethod, output.Normal.LowB, output.Normal.HighB, output.Normal.Unit, getUnit);
					CalnProcedureXmtr xmtr = new CalnProcedureXmtr(fun, 0, "", Constants.ScalabilityModes.Fixed);
					TestPointsDef points = data.Device != null ? data.Device.TestPoint : null;
					if (points != null)
						for (int i = 0; i < points.Count; i++)
							xmtr.AddCalnPnt(new CalnPoint((double)points[i].X));
					proc = xmtr;
				}
				StrategyDef strategy = data.Device != null ? data.Device.Strategy : null;
				// Error limits are created for both procedure kinds from the function's blocks.
				// The strategy values are copied in only when the device has a strategy.
				proc.ErrLimits = new MaximumErrorLimits(null, fun.ErrCalculation, fun.Input, fun.Output);
				if (strategy != null)
				{
					proc.ErrLimits.RejectIfConstant = new Value(strategy.ErrRejectIf, Value.UseAwayFromZeroRounding);
					proc.ErrLimits.AdjustIf = new Value(strategy.ErrAdjustIf, Value.UseAwayFromZeroRounding);
					proc.ErrLimits.DoNotAdjustIf = new Value(strategy.ErrDontAdjustIf, Value.UseAwayFromZeroRounding);
					proc.ErrLimits.AdjustTo = new Value(strategy.ErrAdjustTo, Value.UseAwayFromZeroRounding);
				}

				EventResult result = new EventResult(proc);
				// Without results, the procedure alone is returned as the event result.
				if (data.Results == null) return result;
				foreach (ResultsData run in data.Results)
				{
					CalnRepeatResult repeat = result.CreateRepeatResult();
					HeaderDataDef header = run.Header;
					if (header != null)
					{
						// calType is a bit set. With the AsLeft bit present the repeat is As Left,
						// otherwise As Found, so a calType of 0 means As Found.
						repeat.CalnPhase = (header.calType & (byte)IPC.DataTypeDef.AsLeft) != 0 ? Constants.CalnPhases.AsLeft : Constants.CalnPhases.AsFound;
						DateTime when;
						// An empty CalTime leaves only the date to parse; a value that fails to
						// parse leaves CalnTime unset.
						if (TryDate(header.CalDate, header.CalTime, out when)) repeat.CalnTime = when;
						repeat.Technician = header.UsrId;
					}
					if (run.Note != null) repeat.CalNote = run.Note.Note;
					if (run.Results == null) continue;
					foreach (ResultDef point in run.Results)
					{
						// For a switch, X and Y become set and reset points; for a transmitter
						// they become input and output readings. Each uses its own resolution and
						// the result's rounding mode.
						if (proc is CalnProcedureSwitch)
						{
							ResultPointSwitch sp = (ResultPointSwitch)repeat.ResultPoints.Add();
							sp.SetPoint.Value = new Value(point.X, point.xRes, result.RoundAwayFromZero);
							sp.ResetPoint.Value = new Value(point.Y, point.yRes, result.RoundAwayFromZero);
						}
						else
						{
							ResultPointXmtr xp = (ResultPointXmtr)repeat.ResultPoints.Add();
							xp.InputVar.Value = new Value(point.X, point.xRes, result.RoundAwayFromZero);
							xp.OutputVar.Value = new Value(point.Y, point.yRes, result.RoundAwayFromZero);
						}
					}
				}
				return result;
			}
			catch (Exception e)
			{
				// Any exception in the conversion or in a delegate ends here with null.
				return Fail<EventResult>(error, e);
			}
		}

		/// <summary>
		/// A procedure to send to the calibrator: its ids, notes, input and output, strategy and
		/// test points.
		/// </summary>
		public static InstrumentDef DeviceDataConv(ref CalnProcedure data, ref CalibratorInfoDef info, AppDataErrorDelegate error,
			GetBCPIKListDelegate getList, GetPosDevIDByBCPIKDelegate getPosDev)
		{
			try
			{
				InstrumentFunction fun = data.InstruFunction;
				BCPIK ik = new BCPIK();
				// Missing ids become empty strings, so the BCPIK always holds text.
				ik.PosId = fun.PositionID ?? "";
				ik.DevId = fun.DeviceID ?? "";
				ik.ChnlId = fun.ChannelNumber;
				// fun.Input must be set, since its unit gives the input quantity.
				ik.InQty = fun.Input.Unit.QuantityCode;
				ik.IMethod = (int)fun.Input.DataIOMethod;
				ik.TrFun = fun.Relationship != null ? (int)fun.Relationship.TrFunType : 0;
				// A switch always sends SwitchMark. Any other transfer function must fit in the
				// low six bits: 0x08 passes because 0x08 & ~0x3F is 0, while 0x80 fails with
				// ERROR_TRANSFER_FUNCTION and null.
				if (data is CalnProcedureSwitch)
				{
					ik.TrFun = SwitchMark;
				}
				else if ((ik.TrFun & ~0x3F) != 0)
				{
					if (error != null) error(new IpcmError(IPC.ErrorId.ERROR_TRANSFER_FUNCTION));
					return null;
				}
				// Without an output block, OutQty and OMethod keep the values a new BCPIK starts
				// with.
				if (fun.Output != null)
				{
					ik.OutQty = fun.Output.Unit.QuantityCode;
					ik.OMethod = (int)fun.Output.DataIOMethod;
				}

				// Every part of the definition carries the COM port taken from info.
				InstrumentDef instr = new InstrumentDef(ik);
				instr.ComPort = info.ComPort;
				instr.Name = new PositionName(fun.PositionName);
				instr.DutSn = fun.DeviceSerialNumber ?? "";
				instr.BeforeCalNote = data.BeforeCalnNote ?? "";
				instr.AdjustmentNote = data.AdjustmentNote ?? "";
				instr.AfterCalNote = data.AfterCalnNote ?? "";
				instr.Input = Input(fun.Input, info.ComPort);

				instr.Output = new OutputDef();
				instr.Output.ComPort = info.ComPort;
				instr.TestPoints = new TestPointsDef(info.ComPort);
				if (data is CalnProcedureSwitch)
				{
					// A switch procedure's output is expected to be an IOBlockState, and the
					// switch scans across the input range.
					IOBlockState state = (IOBlockState)fun.Output;
					// The quantity code is cast to a signed byte and then reinterpreted unchecked,
					// so a code of -1 would be sent as 255.
					instr.Output.qType = unchecked((byte)(sbyte)Constants.Quantities.STATE);
					instr.Output.Switch = new OutputDef.SwitchDef();
					instr.Output.Switch.scanLowLimit = (float)(double)fun.Input.Range.Low;
					instr.Output.Switch.scanHighLimit = (float)(double)fun.Input.Range.High;
					instr.Output.Switch.pointActuating = (float)(double)state.SetPoint;
					instr.Output.Switch.pointDeactuating = (float)(double)state.ReSetPoint;
					instr.Output.Switch.TestsNbr = (byte)((CalnProcedureSwitch)data).TestRepeatCount;
				}
				else
				{
					// The output block also goes through Input, and its fields are copied into the
					// normal output definition.
					InputDef output = Input(fun.Output, info.ComPort);
					instr.Output.qType = output.qType;
					instr.Output.Normal = new OutputDef.NormalDef();
					instr.Output.Normal.LowB = output.LowB;
					instr.Output.Normal.HighB = output.HighB;
					instr.Output.Normal.Unit = output.Unit;
					CalnProcedureXmtr xmtr = data as CalnProcedureXmtr;
					if (xmtr != null)
						for (int i = 0; i < xmtr.CalnPoints.Count; i++)
							instr.TestPoints.Add(new TestPointsDef.Point((float)(double)xmtr.CalnPoints[i].Value, (byte)(i + 1)));
				}

				instr.Procedure = new ProcedureDef();
				instr.Procedure.ComPort = info.ComPort;

				instr.Strategy = new StrategyDef();
				instr.Strategy.ComPort = info.ComPort;
				// Without error limits the strategy values keep their defaults; a null Value
				// inside them becomes 0 through Float.
				if (data.ErrLimits != null)
				{
					instr.Strategy.ErrRejectIf = Float(data.ErrLimits.RejectIfConstant);
					instr.Strategy.ErrAdjustIf = Float(data.ErrLimits.AdjustIf);
					instr.Strategy.ErrDontAdjustIf = Float(data.ErrLimits.DoNotAdjustIf);
					instr.Strategy.ErrAdjustTo = Float(data.ErrLimits.AdjustTo);
				}
				// Both point counts equal the number of test points, so a switch, which gets none,
				// sends 0.
				instr.Strategy.npAsFound = (byte)instr.TestPoints.Count;
				instr.Strategy.npAsLeft = (byte)instr.TestPoints.Count;
				return instr;
			}
			catch (Exception e)
			{
				return Fail<InstrumentDef>(error, e);
			}
		}

		/// <summary>
		/// The signed-byte casts let codes from -128 to 127 travel in a byte and come back through
		/// Block's sbyte casts: -2 is sent as 254 and read back as -2.
		/// </summary>
		private static InputDef Input(IOBlock block, byte port)
		{
			InputDef def = new InputDef();
			def.ComPort = port;
			def.qType = (byte)(sbyte)block.Unit.QuantityCode;
			def.LowB = (float)(double)block.Range.Low;
			def.HighB = (float)(double)block.Range.High;
			def.Unit.MuCode = (byte)(sbyte)block.Unit.UnitCode;
			def.Unit.StdUnit = (byte)(sbyte)block.Unit.RefUnit;
			def.Unit.Constant = (float)block.Unit.Const;
			def.Unit.Factor = (float)block.Unit.Factor;
			def.Unit.Symbol = block.Unit.Symbol ?? "";
			return def;
		}

		private static IOBlock Block(int quantity, int method, float low, float high, InOutUnit unit, GetMeasUnitDelegate getUnit)
		{
			// With getUnit, the unit is looked up again by its code alone. Without it, the unit is
			// rebuilt from the symbol, factor, constant and reference unit carried in the message.
			MeasUnit mu = getUnit != null ? getUnit((sbyte)unit.MuCode)
				: new MeasUnit(quantity, (sbyte)unit.MuCode, unit.Symbol, unit.Factor, unit.Constant, (sbyte)unit.StdUnit);
			Range range = new Range(mu, new Value(low, Value.UseAwayFromZeroRounding), new Value(high, Value.UseAwayFromZeroRounding));
			IOBlock block;
			// The quantity code picks the block class; any other quantity gets a generic value
			// block.
			switch ((Constants.Quantities)quantity)
			{
				case Constants.Quantities.PRESSURE: block = new IOBlockPressure(0, range); break;
				case Constants.Quantities.TEMPERATURE: block = new IOBlockTemperature(0, range); break;
				case Constants.Quantities.MASS: block = new IOBlockMass(0, range); break;
				case Constants.Quantities.ELECTRICAL: block = new IOBlockElectrical(0, range); break;
				default: block = new IOBlockValue(0, range); break;
			}
			block.DataIOMethod = (Constants.IOMethods)method;
			return block;
		}

		private static float Float(Value value)
		{
			return value == null ? 0f : (float)(double)value;
		}

		private static bool TryDate(string date, string time, out DateTime value)
		{
			// Parsing is exact and culture-independent. An empty time parses as yyyyMMdd, a
			// non-empty one as yyyyMMddHHmm, and anything else, such as a time with seconds,
			// fails.
			return DateTime.TryParseExact((date ?? "") + (time ?? ""), time == "" ? DateFormat : DateFormat + "HHmm",
				CultureInfo.InvariantCulture, DateTimeStyles.None, out value);
		}

		private static T Fail<T>(AppDataErrorDelegate error, Exception e) where T : class
		{
			// Only the exception's message is passed on, tagged ERROR_EXCEPTION. The class
			// constraint lets null be returned for every result type.
			if (error != null) error(new IpcmError(IPC.ErrorId.ERROR_EXCEPTION, e.Message));
			return null;
		}
	}
}
