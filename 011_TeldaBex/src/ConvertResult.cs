/*
 * Turns a DordaLixInterface.Result into a ValtaRa EventResult. ConvertResultToEventResult builds
 * the procedure and the event class, then hands each repeat to
 * ConvertCommonRepeatToCalnRepeatResult, which copies the repeat data, environment temperatures,
 * user fields and every result point. While the points are converted, each calibrator, weight and
 * module they reference goes through GetCalibratorFromResult, which merges it into the static
 * m_calibrators list. That list is shared state: ConvertResultToEventResult replaces it at the
 * start of each conversion, so GetResultCalibratorList returns the calibrators of the most recent
 * conversion and is meant to be read after it. GetReadingStatus maps reading status enums between
 * the two libraries.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using ValtaRa;
using ValleRo;
using Constants = ValtaRa.Constants;

namespace TeldaBex
{
	internal static class ConvertResult
	{
		/// <summary>
		/// Calibrators collected during the current conversion. ConvertResultToEventResult
		/// recreates it, GetCalibratorFromResult fills it, and GetResultCalibratorList reads it
		/// back.
		/// </summary>
		private static CalibratorList m_calibrators;

		/// <summary>
		/// Converts the result in three steps: procedure, event class, repeats. The m_calibrators
		/// reset must come before the repeat loop, because every point conversion adds to that
		/// list.
		/// </summary>
		internal static EventResult ConvertResultToEventResult(
			Calibrator calibrator, DordaLixInterface.Result result, IInstrumentServices instrumentServices,
			CalnProcedure calnProc, bool webService)
		{
			var eventResult = new EventResult();
			// The procedure is converted first because both the event class below and the
			// per-repeat conversion read its InstruFunction.
			eventResult.CalnProcedure = ConvertInstrument.ConvInstrumentToCalnProc(result.Instrument, instrumentServices,
				calnProc);
			// The checks run in this order, so a function for which IsSwitch is true gets EVT_SWCH
			// even if IsScale or IsCheckList also holds. Anything that matches none of them is
			// classed EVT_TRFR.
			if (eventResult.CalnProcedure.InstruFunction.IsSwitch())
			{
				eventResult.InstruFunction.EventClass = Constants.EventClasses.EVT_SWCH;
			}
			else if (eventResult.CalnProcedure.InstruFunction.IsScale())
			{
				eventResult.InstruFunction.EventClass = Constants.EventClasses.EVT_SCAL;
			}
            else if (eventResult.CalnProcedure.InstruFunction.IsCheckList())
            {
                eventResult.InstruFunction.EventClass = Constants.EventClasses.EVT_CHKL;
            }
			else
			{
				eventResult.InstruFunction.EventClass = Constants.EventClasses.EVT_TRFR;
			}

			// The list starts with only the passed calibrator, so a result calibrator with the
			// same model and serial number is merged into it instead of being added again.
			m_calibrators = new CalibratorList();
			m_calibrators.Add(calibrator);

		    // Repeats keep their source order, and each one is converted against the same
		    // eventResult.
		    foreach (var r in result.Repeats)
		    {
                eventResult.Repeats.Add(
                    ConvertCommonRepeatToCalnRepeatResult(eventResult, r, instrumentServices, webService));
            }

			return eventResult;
		}

		/// <summary>
		/// Builds one repeat in this order: metadata, environment and device temperatures, task
		/// time, check list status, user fields, and finally the result points. The event class set
		/// by the caller decides whether the check list status step runs. The procedure's input and
		/// output blocks decide which reference junction reading is kept.
		/// </summary>
		private static CalnRepeatResult ConvertCommonRepeatToCalnRepeatResult(
			EventResult eventResult, DordaLixInterface.Repeat rpt, IInstrumentServices instrumentServices, bool webService)
		{
			var calnRepeatResult = new CalnRepeatResult(eventResult);
			// The save source depends only on the webService flag: true gives SRC_APP_STATION and
			// false gives SRC_API.
			if (webService)
			{
				calnRepeatResult.SaveSource = Constants.SaveSources.SRC_APP_STATION;
			}
			else
			{
				calnRepeatResult.SaveSource = Constants.SaveSources.SRC_API;
			}
			calnRepeatResult.CalNote = rpt.Note;
			calnRepeatResult.CalnTime = rpt.CalibrationDate;
			calnRepeatResult.CalnTimeZone = rpt.CalibrationTimeZone;
			calnRepeatResult.CalnTimeUTCOffset = rpt.CalibrationTimeUTCOffset;
			calnRepeatResult.CalnTimeIsDaylightSavingTime = rpt.CalibrationTimeIsDaylightSavingTime;
			calnRepeatResult.Technician = rpt.CalibratedBy;
			calnRepeatResult.Technician2 = rpt.CalibratedBy2;
			calnRepeatResult.TechnicianID = rpt.CalibratedByID;
			calnRepeatResult.TechnicianID2 = rpt.CalibratedByID2;
			// Every repeat starts as CALN; a weighing point below may overwrite this.
			calnRepeatResult.RepeatType = Constants.RepeatTypes.CALN;
			// Phases other than Ascending and Descending leave CalnPhase untouched.
			if (rpt.Phase == DordaLixInterface.Repeat.Phases.Ascending)
			{
				calnRepeatResult.CalnPhase = Constants.CalnPhases.UPSCALE;
			}
			else if (rpt.Phase == DordaLixInterface.Repeat.Phases.Descending)
			{
				calnRepeatResult.CalnPhase = Constants.CalnPhases.DOWNSCALE;
			}
			// Each environment reading is copied only when its source is not flagged
			// IsIllegalValue; otherwise the target property keeps whatever the new
			// CalnRepeatResult holds. Pressure and humidity are stored in kPa and percent in every
			// region.
			if (!rpt.EnvironmentPressure.IsIllegalValue)
			{
				calnRepeatResult.EnviPressure = new QuantityValue(Unit.kPa, rpt.EnvironmentPressure.GetRawReading(),
					rpt.EnvironmentPressure.Resolution);
			}
			if (!rpt.EnvironmentHumidity.IsIllegalValue)
			{
				calnRepeatResult.EnviHumidity = new QuantityValue(Unit.Percent, rpt.EnvironmentHumidity.GetRawReading(),
					rpt.EnvironmentHumidity.Resolution);
			}
			// Temperature handling depends on the current region. Outside metric regions each
			// reading is stored in Fahrenheit; in metric regions it stays in Celsius.
			if (!System.Globalization.RegionInfo.CurrentRegion.IsMetric)
			{
				if (!rpt.EnvironmentTemperature.IsIllegalValue)
				{
					// The raw reading is taken as Celsius with a resolution of 5, converted with
					// ChangeUnit, and only then given the source resolution. The resolution set
					// last is therefore the one kept on the Fahrenheit value. The same three steps
					// repeat for every temperature below.
					calnRepeatResult.EnviTemp = new QuantityValue(Unit.C, rpt.EnvironmentTemperature.GetRawReading(), 5);
					calnRepeatResult.EnviTemp.ChangeUnit(Unit.F);
					calnRepeatResult.EnviTemp.SetResolution(rpt.EnvironmentTemperature.Resolution);

				}
				if (!rpt.EnvironmentTemperature2.IsIllegalValue)
				{
					calnRepeatResult.EnviTemp2 = new QuantityValue(Unit.C, rpt.EnvironmentTemperature2.GetRawReading(), 5);
					calnRepeatResult.EnviTemp2.ChangeUnit(Unit.F);
					calnRepeatResult.EnviTemp2.SetResolution(rpt.EnvironmentTemperature2.Resolution);

				}
				if (!rpt.DeviceTemperature.IsIllegalValue)
				{
					calnRepeatResult.InstruTemp = new QuantityValue(Unit.C, rpt.DeviceTemperature.GetRawReading(), 5);
					calnRepeatResult.InstruTemp.ChangeUnit(Unit.F);
					calnRepeatResult.InstruTemp.SetResolution(rpt.DeviceTemperature.Resolution);
				}
				if (!rpt.InputModuleTemperature.IsIllegalValue)
				{
					calnRepeatResult.InCalibratorTemp = new QuantityValue(Unit.C, rpt.InputModuleTemperature.GetRawReading(), 5);
					calnRepeatResult.InCalibratorTemp.ChangeUnit(Unit.F);
					calnRepeatResult.InCalibratorTemp.SetResolution(rpt.InputModuleTemperature.Resolution);
				}
				if (!rpt.OutputModuleTemperature.IsIllegalValue)
				{
					calnRepeatResult.OutCalibratorTemp = new QuantityValue(Unit.C, rpt.OutputModuleTemperature.GetRawReading(),
					5);
					calnRepeatResult.OutCalibratorTemp.ChangeUnit(Unit.F);
					calnRepeatResult.OutCalibratorTemp.SetResolution(rpt.OutputModuleTemperature.Resolution);
				}
				// At most one reference junction temperature is kept. The input block is tried
				// first, and the output reading is used only when the input is not a temperature
				// block or its RJ reading is illegal. This branch needs only a temperature block,
				// with no sensor check.
				if (eventResult.CalnProcedure.InstruFunction.Input is IOBlockTemperature &&
					!rpt.InputRJTemperature.IsIllegalValue)
				{
					calnRepeatResult.RJTemp = new QuantityValue(Unit.C, rpt.InputRJTemperature.GetRawReading(), 5);
					calnRepeatResult.RJTemp.ChangeUnit(Unit.F);
					calnRepeatResult.RJTemp.SetResolution(rpt.InputRJTemperature.Resolution);
				}
				else if (eventResult.CalnProcedure.InstruFunction.Output is IOBlockTemperature &&
						 !rpt.OutputRJTemperature.IsIllegalValue)
				{
					calnRepeatResult.RJTemp = new QuantityValue(Unit.C, rpt.OutputRJTemperature.GetRawReading(), 5);
					calnRepeatResult.RJTemp.ChangeUnit(Unit.F);
					calnRepeatResult.RJTemp.SetResolution(rpt.OutputRJTemperature.Resolution);
				}
			}
			else 
			{
				if (!rpt.EnvironmentTemperature.IsIllegalValue)
				{
					calnRepeatResult.EnviTemp = new QuantityValue(Unit.C, rpt.EnvironmentTemperature.GetRawReading(),
						rpt.EnvironmentTemperature.Resolution);
				}
				if (!rpt.EnvironmentTemperature2.IsIllegalValue)
				{
					calnRepeatResult.EnviTemp2 = new QuantityValue(Unit.C, rpt.EnvironmentTemperature2.GetRawReading(),
						rpt.EnvironmentTemperature2.Resolution);
				}
				if (!rpt.DeviceTemperature.IsIllegalValue)
				{
					calnRepeatResult.InstruTemp = new QuantityValue(Unit.C, rpt.DeviceTemperature.GetRawReading(),
						rpt.DeviceTemperature.Resolution);
				}
				if (!rpt.InputModuleTemperature.IsIllegalValue)
				{
					calnRepeatResult.InCalibratorTemp = new QuantityValue(Unit.C,
						rpt.InputModuleTemperature.GetRawReading(),
						rpt.InputModuleTemperature.Resolution);
				}
				if (!rpt.OutputModuleTemperature.IsIllegalValue)
				{
					calnRepeatResult.OutCalibratorTemp = new QuantityValue(Unit.C,
						rpt.OutputModuleTemperature.GetRawReading(),
						rpt.OutputModuleTemperature.Resolution);
				}
				// In metric regions the RJ temperature also requires the block's TempSensor to be
				// a SensorTC. If neither side has one, RJTemp is not set.
				if (eventResult.CalnProcedure.InstruFunction.Input is IOBlockTemperature &&
					((IOBlockTemperature)eventResult.CalnProcedure.InstruFunction.Input).TempSensor != null &&
					((IOBlockTemperature)eventResult.CalnProcedure.InstruFunction.Input).TempSensor is SensorTC &&
					!rpt.InputRJTemperature.IsIllegalValue)
				{
					calnRepeatResult.RJTemp = new QuantityValue(Unit.C, rpt.InputRJTemperature.GetRawReading(),
						rpt.InputRJTemperature.Resolution);
				}
				else if (eventResult.CalnProcedure.InstruFunction.Output is IOBlockTemperature &&
						 ((IOBlockTemperature)eventResult.CalnProcedure.InstruFunction.Output).TempSensor != null &&
						 ((IOBlockTemperature)eventResult.CalnProcedure.InstruFunction.Output).TempSensor is SensorTC &&
						 !rpt.OutputRJTemperature.IsIllegalValue)
				{
					calnRepeatResult.RJTemp = new QuantityValue(Unit.C, rpt.OutputRJTemperature.GetRawReading(),
						rpt.OutputRJTemperature.Resolution);
				}
			}
			// TaskTime is divided by 60 and wrapped in a Value with resolution 2 and
			// away-from-zero rounding. For example, a TaskTime of 150 becomes 2.5 before that
			// rounding.
			calnRepeatResult.TaskTime = new Value(rpt.TaskTime / 60.0, 2, Value.UseAwayFromZeroRounding).Reading;
			// The repeat's status is copied only for a check list event whose repeat is a
			// CheckListRepeat. The cast requires ResultPoints to be a ResultCheckList in that
			// case.
			if (eventResult.CalnProcedure.InstruFunction.EventClass == Constants.EventClasses.EVT_CHKL
                && rpt is DordaLixInterface.CheckListRepeat)
            {
                ((ResultCheckList)calnRepeatResult.ResultPoints).Status = (ValtaRa.Constants.CheckStatus)((DordaLixInterface.CheckListRepeat)rpt).Status;
            }
            // User fields are read only when the collection is non-null and non-empty. Numbers 1
            // to 5 go to the text fields and 6 to 10 to the check fields. Each one is written only
            // when IsFreeFieldVisible reports it visible for CALREPEATHISTORY.
            if (rpt.UserDefinedFields != null && rpt.UserDefinedFields.Count > 0)
            {
                if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFTEXT1", null))
                {
                    var paramDef = rpt.UserDefinedFields.GetByNumber(1);
                    // A missing field number gives null; a non-null Value must be a string or the
                    // cast throws.
                    var ufParam = paramDef != null ? (string)paramDef.Value : null;
                    calnRepeatResult.RepeatUFText1 = ufParam;
                }
                if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFTEXT2", null))
                {
                    var paramDef = rpt.UserDefinedFields.GetByNumber(2);
                    var ufParam = paramDef != null ? (string)paramDef.Value : null;
                    calnRepeatResult.RepeatUFText2 = ufParam;
                }
                if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFTEXT3", null))
                {
                    var paramDef = rpt.UserDefinedFields.GetByNumber(3);
                    var ufParam = paramDef != null ? (string)paramDef.Value : null;
                    calnRepeatResult.RepeatUFText3 = ufParam;
                }
                if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFTEXT4", null))
                {
                    var paramDef = rpt.UserDefinedFields.GetByNumber(4);
                    var ufParam = paramDef != null ? (string)paramDef.Value : null;
                    calnRepeatResult.RepeatUFText4 = ufParam;
                }
                if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFTEXT5", null))
                {
                    var paramDef = rpt.UserDefinedFields.GetByNumber(5);
                    var ufParam = paramDef != null ? (string)paramDef.Value : null;
                    calnRepeatResult.RepeatUFText5 = ufParam;
                }
                if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFBOOLEAN1", null))
                {
                    // The boolean fields map number 6 to UFBOOLEAN1 and so on, up to 10 for
                    // UFBOOLEAN5.
                    var paramDef = rpt.UserDefinedFields.GetByNumber(6);
                    var ufValue = paramDef != null ? paramDef.Value : null;
                    // A missing field or a null Value becomes false, so the check field is always
                    // set once the field is visible.
                    var ufParam = ufValue != null ? (bool)ufValue : false;
                    calnRepeatResult.RepeatUFCheck1 = ufParam;
                }
                if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFBOOLEAN2", null))
                {
                    var paramDef = rpt.UserDefinedFields.GetByNumber(7);
                    var ufValue = paramDef != null ? paramDef.Value : null;
                    var ufParam = ufValue != null ? (bool)ufValue : false;
                    calnRepeatResult.RepeatUFCheck2 = ufParam;
                }
                if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFBOOLEAN3", null))
                {
                    var paramDef = rpt.UserDefinedFields.GetByNumber(8);
                    var ufValue = paramDef != null ? paramDef.Value : null;
                    var ufParam = ufValue != null ? (bool)ufValue : false;
                    calnRepeatResult.RepeatUFCheck3 = ufParam;
                }
                if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFBOOLEAN4", null))
                {
                    var paramDef = rpt.UserDefinedFields.GetByNumber(9);
                    var ufValue = paramDef != null ? paramDef.Value : null;
                    var ufParam = ufValue != null ? (bool)ufValue : false;
                    calnRepeatResult.RepeatUFCheck4 = ufParam;
                }
                if (instrumentServices.IsFreeFieldVisible("CALREPEATHISTORY", "UFBOOLEAN5", null))
                {
                    var paramDef = rpt.UserDefinedFields.GetByNumber(10);
                    var ufValue = paramDef != null ? paramDef.Value : null;
                    var ufParam = ufValue != null ? (bool)ufValue : false;
                    calnRepeatResult.RepeatUFCheck5 = ufParam;
                }
            }
			// Each source point becomes one target point of the matching kind and is appended to
			// ResultPoints in source order. A point of any other type is skipped.
			foreach (var rp in rpt.Points)
			{
				// A transmitter point carries an input and an output Variable, each filled the
				// same way: value with away-from-zero rounding, stability, reading status, then
				// the calibrators and modules used.
				if (rp is DordaLixInterface.ResultPointXmtr)
				{
					var xmtrpt = new ResultPointXmtr();
					xmtrpt.InputVar = new Variable();
					xmtrpt.InputVar.Value = new Value(((DordaLixInterface.ResultPointXmtr)rp).InputValue.Reading,
						((DordaLixInterface.ResultPointXmtr)rp).InputValue.Resolution, Value.UseAwayFromZeroRounding);
					if (((DordaLixInterface.ResultPointXmtr)rp).InputValueIsUnstable)
					{
						// Stability uses -2 for an unstable reading and -1 otherwise.
						xmtrpt.InputVar.Stability = -2;
					}
					else
					{
						xmtrpt.InputVar.Stability = -1;
					}
					xmtrpt.InputVar.ReadingStatus = GetReadingStatus(((DordaLixInterface.ResultPointXmtr)rp).InputValueStatus);
					if (((DordaLixInterface.ResultPointXmtr)rp).InputCalibrator != null)
					{
						// Both ID lists are created only when calibrators are given, so a point
						// without them keeps null lists rather than empty ones.
						xmtrpt.InputVar.CalibratorID = new List<CalibratorID>();
						xmtrpt.InputVar.ModuleID = new List<ModuleID>();
						foreach (var calibrator in ((DordaLixInterface.ResultPointXmtr)rp).InputCalibrator)
						{
							// Registers the calibrator in m_calibrators before its ID is recorded
							// on the point. This call throws a CommunicationException when a
							// module of a matching calibrator lacks a model, serial number or
							// manufacturer.
							GetCalibratorFromResult(calibrator, instrumentServices);
							xmtrpt.InputVar.CalibratorID.Add(
								new CalibratorID(calibrator.Manufacturer, calibrator.Model, calibrator.SerialNumber));
							if (calibrator.Modules != null)
							{
								foreach (var module in calibrator.Modules)
								{
									// Module IDs of all calibrators on this variable go into one
									// flat list, so an entry does not say which calibrator its
									// module belongs to.
									xmtrpt.InputVar.ModuleID.Add(new ModuleID(module.Manufacturer, module.Model,
										module.SerialNumber));
								}
							}
						}
					}

					// The output side mirrors the input side above, reading the Output properties
					// instead.
					xmtrpt.OutputVar = new Variable();
					xmtrpt.OutputVar.Value = new Value(((DordaLixInterface.ResultPointXmtr)rp).OutputValue.Reading,
						((DordaLixInterface.ResultPointXmtr)rp).OutputValue.Resolution, Value.UseAwayFromZeroRounding);
					if (((DordaLixInterface.ResultPointXmtr)rp).OutputValueIsUnstable)
					{
						xmtrpt.OutputVar.Stability = -2;
					}
					else
					{
						xmtrpt.OutputVar.Stability = -1;
					}
					xmtrpt.OutputVar.ReadingStatus = GetReadingStatus(((DordaLixInterface.ResultPointXmtr)rp).OutputValueStatus);
					if (((DordaLixInterface.ResultPointXmtr)rp).OutputCalibrator != null)
					{
						xmtrpt.OutputVar.CalibratorID = new List<CalibratorID>();
						xmtrpt.OutputVar.ModuleID = new List<ModuleID>();
						foreach (var calibrator in ((DordaLixInterface.ResultPointXmtr)rp).OutputCalibrator)
						{
							GetCalibratorFromResult(calibrator, instrumentServices);
							xmtrpt.OutputVar.CalibratorID.Add(
								new CalibratorID(calibrator.Manufacturer, calibrator.Model, calibrator.SerialNumber));
							if (calibrator.Modules != null)
							{
								foreach (var module in calibrator.Modules)
								{
									xmtrpt.OutputVar.ModuleID.Add(new ModuleID(module.Manufacturer, module.Model,
										module.SerialNumber));
								}
							}
						}
					}
					xmtrpt.Remark = ((DordaLixInterface.ResultPointXmtr)rp).Remark;
					calnRepeatResult.ResultPoints.Add(xmtrpt);
				}
				else if (rp is DordaLixInterface.ResultPointSwitch)
				{
					// A switch point stores the set and reset readings as two Variables, built the
					// same way as the transmitter input and output.
					var sp = new ResultPointSwitch();
					sp.SetPoint = new Variable();
					sp.SetPoint.Value = new Value(((DordaLixInterface.ResultPointSwitch)rp).SetValue.Reading,
						((DordaLixInterface.ResultPointSwitch)rp).SetValue.Resolution, Value.UseAwayFromZeroRounding);
					if (((DordaLixInterface.ResultPointSwitch)rp).SetValueIsUnstable)
					{
						sp.SetPoint.Stability = -2;
					}
					else
					{
						sp.SetPoint.Stability = -1;
					}
					sp.SetPoint.ReadingStatus = GetReadingStatus(((DordaLixInterface.ResultPointSwitch)rp).SetValueStatus);
					if (((DordaLixInterface.ResultPointSwitch)rp).SetCalibrator != null)
					{
						sp.SetPoint.CalibratorID = new List<CalibratorID>();
						sp.SetPoint.ModuleID = new List<ModuleID>();
						foreach (var calibrator in ((DordaLixInterface.ResultPointSwitch)rp).SetCalibrator)
						{
							GetCalibratorFromResult(calibrator, instrumentServices);
							sp.SetPoint.CalibratorID.Add(
								new CalibratorID(calibrator.Manufacturer, calibrator.Model, calibrator.SerialNumber));
							if (calibrator.Modules != null)
							{
								foreach (var module in calibrator.Modules)
								{
									sp.SetPoint.ModuleID.Add(new ModuleID(module.Manufacturer, module.Model,
										module.SerialNumber));
								}
							}
						}
					}

					// The reset reading is built like the set point above, from the Reset
					// properties.
					sp.ResetPoint = new Variable();
					sp.ResetPoint.Value = new Value(((DordaLixInterface.ResultPointSwitch)rp).ResetValue.Reading,
						((DordaLixInterface.ResultPointSwitch)rp).ResetValue.Resolution, Value.UseAwayFromZeroRounding);
					if (((DordaLixInterface.ResultPointSwitch)rp).ResetValueIsUnstable)
					{
						sp.ResetPoint.Stability = -2;
					}
					else
					{
						sp.ResetPoint.Stability = -1;
					}
					sp.ResetPoint.ReadingStatus = GetReadingStatus(((DordaLixInterface.ResultPointSwitch)rp).ResetValueStatus);
					if (((DordaLixInterface.ResultPointSwitch)rp).ResetCalibrator != null)
					{
						sp.ResetPoint.CalibratorID = new List<CalibratorID>();
						sp.ResetPoint.ModuleID = new List<ModuleID>();
						foreach (var calibrator in ((DordaLixInterface.ResultPointSwitch)rp).ResetCalibrator)
						{
							GetCalibratorFromResult(calibrator, instrumentServices);
							sp.ResetPoint.CalibratorID.Add(
								new CalibratorID(calibrator.Manufacturer, calibrator.Model, calibrator.SerialNumber));
							if (calibrator.Modules != null)
							{
								foreach (var module in calibrator.Modules)
								{
									sp.ResetPoint.ModuleID.Add(new ModuleID(module.Manufacturer, module.Model,
										module.SerialNumber));
								}
							}
						}
					}

					sp.Remark = ((DordaLixInterface.ResultPointSwitch)rp).Remark;
					calnRepeatResult.ResultPoints.Add(sp);
				}
				else if (rp is DordaLixInterface.ResultPointWeighing)
				{
					// The scale point is constructed from eventResult and fills its existing
					// InputVar and OutputVar instead of creating new Variables. The input side
					// gets no stability value, and its ID lists are ArrayLists holding the
					// weights.
					var sp = new ResultPointScale(eventResult);
					sp.InputVar.Value = new Value(((DordaLixInterface.ResultPointWeighing)rp).InputValue.Reading,
						((DordaLixInterface.ResultPointWeighing)rp).InputValue.Resolution, Value.UseAwayFromZeroRounding);
					sp.InputVar.ReadingStatus =
						GetReadingStatus(((DordaLixInterface.ResultPointWeighing)rp).InputValueStatus);
					if (((DordaLixInterface.ResultPointWeighing)rp).Weights != null)
					{
						sp.InputVar.CalibratorID = new ArrayList();
						sp.InputVar.ModuleID = new ArrayList();
						foreach (var weight in ((DordaLixInterface.ResultPointWeighing)rp).Weights)
						{
							// Weights go through the same calibrator registration as the
							// calibrators of the other point types.
							GetCalibratorFromResult(weight, instrumentServices);
							sp.InputVar.CalibratorID.Add(new CalibratorID(weight.Manufacturer, weight.Model,
								weight.SerialNumber));
							if (weight.Modules != null)
							{
								foreach (var module in weight.Modules)
								{
									sp.InputVar.ModuleID.Add(new ModuleID(module.Manufacturer, module.Model,
										module.SerialNumber));
								}
							}
						}
					}

					sp.OutputVar.Value = new Value(((DordaLixInterface.ResultPointWeighing)rp).OutputValue.Reading,
						((DordaLixInterface.ResultPointWeighing)rp).OutputValue.Resolution, Value.UseAwayFromZeroRounding);
					if (((DordaLixInterface.ResultPointWeighing)rp).OutputValueIsUnstable)
					{
						sp.OutputVar.Stability = -2;
					}
					else
					{
						sp.OutputVar.Stability = -1;
					}
					sp.OutputVar.ReadingStatus = GetReadingStatus(((DordaLixInterface.ResultPointWeighing)rp).OutputValueStatus);
					// AdditionalWeight, SubstitutionLoad, its uncertainty and TareWeight are each
					// rebuilt as a Value from the source reading and resolution, with
					// away-from-zero rounding.
					sp.AdditionalWeight = new Value(((DordaLixInterface.ResultPointWeighing)rp).AdditionalWeight.Reading,
						((DordaLixInterface.ResultPointWeighing)rp).AdditionalWeight.Resolution, Value.UseAwayFromZeroRounding);
					sp.IsCentricPoint = ((DordaLixInterface.ResultPointWeighing)rp).IsCentricPoint;
					sp.PointNumber = ((DordaLixInterface.ResultPointWeighing)rp).PointNumber;
					// Each weighing point overwrites the repeat's RepeatType with its own, cast
					// between the two enums, so the last weighing point in the list decides it.
					// For example, points with types A then B leave the repeat at B.
					calnRepeatResult.RepeatType = (ValtaRa.Constants.RepeatTypes)((DordaLixInterface.ResultPointWeighing)rp).RepeatType;
					sp.SubstitutionLoad = new Value(((DordaLixInterface.ResultPointWeighing)rp).SubstitutionLoad.Reading,
						((DordaLixInterface.ResultPointWeighing)rp).SubstitutionLoad.Resolution, Value.UseAwayFromZeroRounding);
					sp.SubstitutionLoadUncertainty =
						new Value(((DordaLixInterface.ResultPointWeighing)rp).SubstitutionLoadUncertainty.Reading,
							((DordaLixInterface.ResultPointWeighing)rp).SubstitutionLoadUncertainty.Resolution, Value.UseAwayFromZeroRounding);
					sp.TareWeight = new Value(((DordaLixInterface.ResultPointWeighing)rp).TareWeight.Reading,
						((DordaLixInterface.ResultPointWeighing)rp).TareWeight.Resolution, Value.UseAwayFromZeroRounding);
					sp.Remark = ((DordaLixInterface.ResultPointWeighing)rp).Remark;
					calnRepeatResult.ResultPoints.Add(sp);
				}
                else if (rp is DordaLixInterface.ResultPointCheckList)
                {
                    // A check list point becomes a group whose Index is its position in the
                    // repeat's point list, found with IndexOf.
                    var sp = new ResultCheckListGroup();
                    sp.Name = ((DordaLixInterface.ResultPointCheckList)rp).Name;
                    sp.Index = rpt.Points.IndexOf(rp);
                    // Each item keeps its position inside the group through IndexOf. Its status is
                    // cast directly between the two CheckStatus enums, which relies on both enums
                    // having matching numeric values.
                    foreach (var point in ((DordaLixInterface.ResultPointCheckList)rp).CheckListItems)
                    {
                        var crp = new ResultCheckListItem();
                        crp.ID = point.Id;
                        crp.Description = point.Description;
                        crp.Index = ((DordaLixInterface.ResultPointCheckList)rp).CheckListItems.IndexOf(point);
                        crp.Note = point.Note;
                        crp.Status = (ValtaRa.Constants.CheckStatus)point.Status;
                        sp.ResultCheckListItems.Add(crp);
                    }
                    calnRepeatResult.ResultPoints.Add(sp);
                    ((ResultCheckList)calnRepeatResult.ResultPoints).Status = (ValtaRa.Constants.CheckStatus)((DordaLixInterface.CheckListRepeat)rpt).Status;
                }
            }
			return calnRepeatResult;
		}

		/// <param name="usedCalibrator">こいつが保存したい校正器</param>
		private static void GetCalibratorFromResult(DordaLixInterface.Calibrator usedCalibrator,
			IInstrumentServices instrumentServices)
		{
			// Merges one used calibrator into m_calibrators by looking up an entry with the same
			// model and serial number. If one is found and none of the used modules matches a
			// saved module, the first used module is converted and added, the due calibration is
			// recomputed, and the entry moves to the end of the list. If no entry matches, the
			// converted used calibrator is appended.
			bool found = false;
			bool modulefound = false;
			// Counts the entries already passed, so at a match it equals the index of the matching
			// calibrator, which RemoveAt below relies on.
			int positonInListOfCalibrator = 0;
			if (m_calibrators != null && m_calibrators.Count > 0)
			{
				foreach (ValtaRa.Calibrator serchCalibrator in m_calibrators)
				{
					// 型番とシリアルナンバーを使って探索
					if (serchCalibrator.Model.Equals(usedCalibrator.Model) &&
						serchCalibrator.SerialNbr.Equals(usedCalibrator.SerialNumber))
					{
						ValtaRa.CalrModulesList modulesOfSCalibrator = serchCalibrator.IOModules;
						// チェックできた場合は、とりあえずDueDate取得するか･･･
						ValtaRa.CalnIntrvl dueDate = null;
						// A far-future start date, so the first non-external module's LastCalnDate
						// replaces it and dueDate ends with the module whose last calibration is
						// earliest.
						System.DateTime lastcalndate = new System.DateTime(2100, 1, 1);
						found = true;
						// The module checks run inside the loop over saved modules. A matching
						// calibrator with no saved modules therefore skips both the missing-field
						// checks and the due-date search.
						foreach (ValtaRa.Module saveModules in modulesOfSCalibrator)
						{
							/* 引数になった校正器にモジュールがつけてあるなら･･･ */
							if (usedCalibrator.Modules != null)
							foreach (DordaLixInterface.Module usedmodule in usedCalibrator.Modules)
							{
								// Every used module is checked for model, serial number and
								// manufacturer, in that order. The first missing one throws a
								// CommunicationException with status Error.
								if (usedmodule.Model == null)
								{
									throw new DordaLixInterface.CommunicationException(" : Model Name Missing",
										DordaLixInterface.ComStatus.Error);
								}
								else if (usedmodule.SerialNumber == null)
								{
									throw new DordaLixInterface.CommunicationException(
										usedmodule.Model.ToString() + " : Serial Number Missing",
										DordaLixInterface.ComStatus.Error);
								}
								else if (usedmodule.Manufacturer == null)
								{
									throw new DordaLixInterface.CommunicationException(" : Manufacturer Missing",
										DordaLixInterface.ComStatus.Error);
								}
								else if (usedmodule.Model != null && saveModules.Model != null &&
										 saveModules.Model.Model != null && saveModules.Model.Model.Equals(usedmodule.Model)
										 && usedmodule.SerialNumber != null && saveModules.SerialNbr != null &&
										 saveModules.SerialNbr.Equals(usedmodule.SerialNumber))
								{
									// A match needs both the module model and the serial number to
									// be equal, and one match is enough for the whole used
									// calibrator.
									modulefound = true;
								}
							}
							// External modules are left out of the due date; among the rest, the
							// earliest LastCalnDate wins.
							if (saveModules.DueCaln.LastCalnDate < lastcalndate && !saveModules.Model.External)
							{
								lastcalndate = saveModules.DueCaln.LastCalnDate;
								dueDate = saveModules.DueCaln;
							}
						}
						//required module is not exit so add modlue to serchCalibrator 
						if (!modulefound)
						{
							//なんかしたエラーが出て保存できないので謎のカウントを追加･･･
							if (usedCalibrator.Modules != null && usedCalibrator.Modules.Count > 0)
							{
								// Only the first used module is converted and added, even when
								// several were passed.
								ValtaRa.Module module = ConvertReference.ConvCIModuleToModule(
									usedCalibrator.Modules[0],
									instrumentServices);
								serchCalibrator.IOModules.Add((ValtaRa.CalrIOModule)module);
								if (module.DueCaln.LastCalnDate < lastcalndate && !module.Model.External)
								{
									lastcalndate = module.DueCaln.LastCalnDate;
									dueDate = module.DueCaln;
								}
								// The recomputed dueDate is assigned even when it stayed null,
								// that is, when every module considered is external.
								serchCalibrator.DueCaln = dueDate;
								// Removing at the stored position and adding again moves the
								// updated calibrator to the end of the list.
								m_calibrators.RemoveAt(positonInListOfCalibrator);
								m_calibrators.Add(serchCalibrator);
							}
							// The loop stops here whenever no module matched, so the enumeration
							// does not continue over the list that was just changed.
							break;
						}
					}
					positonInListOfCalibrator++;
				}
			}
			// An unmatched calibrator is converted by ConvertReference and appended.
			if (!found)
			{
				m_calibrators.Add(ConvertReference.ConvCICalibratorToCalibrator(usedCalibrator, instrumentServices));
			}
		}

		/// <summary>
		/// Returns the list built by the last ConvertResultToEventResult call, or null if none has
		/// run yet.
		/// </summary>
		internal static CalibratorList GetResultCalibratorList()
		{
			return m_calibrators;
		}

		/// <summary>
		/// Maps each DordaLixInterface reading status to the ValtaRa constant with the matching
		/// name. Any value without a case, including new enum members, throws
		/// NotSupportedException, so adding a status needs a new case here.
		/// </summary>
		private static Constants.ReadingStatuses GetReadingStatus(
			DordaLixInterface.ReadingStatuses valueStatus)
		{
			switch (valueStatus)
			{
				case DordaLixInterface.ReadingStatuses.Raw:
					return Constants.ReadingStatuses.RAW_STATUS;
				case DordaLixInterface.ReadingStatuses.NotNullified:
					return Constants.ReadingStatuses.NOT_NULLIFIED;
				case DordaLixInterface.ReadingStatuses.Uncompensated:
					return Constants.ReadingStatuses.UNCOMPENSATED;
				case DordaLixInterface.ReadingStatuses.Defaulted:
					return Constants.ReadingStatuses.DEFAULTED;
				case DordaLixInterface.ReadingStatuses.Clamped:
					return Constants.ReadingStatuses.CLAMPED;
				case DordaLixInterface.ReadingStatuses.NotInSync:
					return Constants.ReadingStatuses.NOT_IN_SYNC;
				case DordaLixInterface.ReadingStatuses.AboveLrv:
					return Constants.ReadingStatuses.ABOVE_LRV;
				case DordaLixInterface.ReadingStatuses.BelowLrv:
					return Constants.ReadingStatuses.BELOW_LRV;
				case DordaLixInterface.ReadingStatuses.AboveUrv:
					return Constants.ReadingStatuses.ABOVE_URV;
				case DordaLixInterface.ReadingStatuses.Ok:
					return Constants.ReadingStatuses.OK;
				case DordaLixInterface.ReadingStatuses.Marked:
					return Constants.ReadingStatuses.MARKED;
				case DordaLixInterface.ReadingStatuses.ActualMarked:
					return Constants.ReadingStatuses.ACTUAL_MARKED;
				case DordaLixInterface.ReadingStatuses.Invalid:
					return Constants.ReadingStatuses.INVALID;
				case DordaLixInterface.ReadingStatuses.NeedIndicatedValue:
					return Constants.ReadingStatuses.NEED_INDICATED_VALUE;
				default:
					throw new NotSupportedException("Invalid ReadingStatus!");
			}
		}
    }
}
