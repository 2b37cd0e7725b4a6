/*
 * Extends a module specification with the sensor, wire count and extra uncertainty specs needed to
 * find the total uncertainty of a temperature reading. GetReadingSpecs starts from the sensor
 * measurement uncertainty, taken from TC30x_TemperatureError for the TC30X algorithm or from the
 * base Get otherwise. It then adds a thermocouple reference-junction term chosen by the junction
 * mode and, for measured readings, a reference-sensor term. Terms from other specs are merged with
 * UncertaintySpecs.SqrtSum, while fixed calibrator allowances are added directly in °C.
 */
using System;
using ValtaRa.Constants;
using ValtaRa.Exceptions;

namespace ValtaRa
{
    [Serializable]
    public class TemperatureModuleSpecs : ModuleSpecs
    {
        public MeasSensor Sensor;
        public WireCounts WireCount;

        /// <summary>
        /// Used for the manual junction modes at the junction temperature and for EXTERNAL mode at
        /// the environment temperature.
        /// </summary>
        public UncertaintySpecs RjSpecs;
        /// <summary>
        /// Applied only in EXTERNAL mode, and only when RjSpecs is also set.
        /// </summary>
        public UncertaintySpecs RjSensorSpecs;

        /// <summary>
        /// Added only for MEASURED or CONTROLLED_AND_MEASD readings.
        /// </summary>
        public UncertaintySpecs TemperatureReferenceSensorSpecs;

        #region Constructors
        public TemperatureModuleSpecs()
        {
        }

        public TemperatureModuleSpecs(UncertaintySpecs specs, MeasSensor sensor, 
            WireCounts wire_count)
            : base(specs)
        {
            WireCount = wire_count;
            Sensor = sensor; 
        }
        #endregion

        #region Public Methods
        /// <summary>
        /// Returns null for a null reading. It returns NaN in the reading's unit for an illegal
        /// reading, or when a thermocouple junction needs RjTemp and none is given.
        /// </summary>
        public QuantityValue GetReadingSpecs(QuantityValue rdngValue, QuantityValue envTemp,
                QuantityValue RjTemp, Calibrators calibrator)
        {
            if (rdngValue == null)
                return null;

            if (rdngValue.Value.IsIllegalValue)
                return new QuantityValue(rdngValue.Unit, new Value(Double.NaN, 
                        Value.UseAwayFromZeroRounding));

            // Step 1: Sensor measurement uncertainty
            QuantityValue sensorMeasUncertainty;

            if (SpecsCalcAlgorithm == SpecsCalcAlgorithms.TC30X_TEMP_SPECS)
            {
                sensorMeasUncertainty = TC30x_TemperatureError(rdngValue, envTemp);
                sensorMeasUncertainty.ChangeDeltaUnit(Unit.C);

                // TC303, TC305 and TC305P calibration related errors
                 if (calibrator == Calibrators.CALRMDL_TC303 ||
                     calibrator == Calibrators.CALRMDL_TC305 ||
                     calibrator == Calibrators.CALRMDL_TC305P)
                 {
                     // The fixed 0.05 for a TC or 0.02 for an RTD is added straight onto the °C
                     // value rather than through SqrtSum.
                     if (Sensor is SensorTC)
                         sensorMeasUncertainty.Value += new Value(0.05, Value.UseAwayFromZeroRounding);
                     if (Sensor is SensorRTD)
                         sensorMeasUncertainty.Value += new Value(0.02, Value.UseAwayFromZeroRounding);
                 }
            }
            else
                sensorMeasUncertainty = Get(rdngValue, envTemp, _spm);

            // Step 2: Thermocouple cold junction error
            if (Sensor is SensorTC)
            {    
                SensorTC tc_sensor = Sensor as SensorTC;
                // Only the junction mode is carried into the local RefJunction.
                RefJunction refjunc = tc_sensor.RJ != null ? 
                    new RefJunction(tc_sensor.RJ.Mode) : null;

                // A thermocouple without a junction returns here, so
                // TemperatureReferenceSensorSpecs is never applied to it.
                if (refjunc == null)
                    return sensorMeasUncertainty.GetNewDeltaUnit(rdngValue.Unit);

                // The manual modes can go on without RjTemp, and MANUAL_0C supplies 0 °C itself.
                // Every other mode gives NaN when RjTemp is missing.
                if (RjTemp == null)
                {
                    if (refjunc.Mode != (int)RJModes.MANUAL_0C &&
                        refjunc.Mode != (int)RJModes.MANUAL)
                        return new QuantityValue(rdngValue.Unit, new Value(Double.NaN, 
                            Value.UseAwayFromZeroRounding));
                }

                switch ((RJModes)refjunc.Mode)
                {
                    case RJModes.MANUAL:
                    case RJModes.MANUAL_0C:
                    {
                        if (RjSpecs != null)
                        {
                            QuantityValue RjTemperature;
                            if (refjunc.Mode == (int)RJModes.MANUAL_0C)
                                RjTemperature = new QuantityValue(Unit.C, 
                                    new Value(0.0, Value.UseAwayFromZeroRounding));
                            else
                                RjTemperature = RjTemp;

                            sensorMeasUncertainty = UncertaintySpecs.SqrtSum(
                                sensorMeasUncertainty, RjSpecs.Get(RjTemperature));
                        }
                        break;
                    }
                    // The RJ spec is taken at the environment temperature and skipped when envTemp
                    // is null. The RJ sensor spec is taken at RjTemp, which the check above
                    // guarantees is set. Neither applies without RjSpecs.
                    case RJModes.EXTERNAL:
                    {
                        if (RjSpecs != null)
                        {
                            if (envTemp != null)
                                sensorMeasUncertainty = UncertaintySpecs.SqrtSum(
                                    sensorMeasUncertainty, RjSpecs.Get(envTemp));

                            if (RjSensorSpecs != null)
                                sensorMeasUncertainty = UncertaintySpecs.SqrtSum(
                                    sensorMeasUncertainty, RjSensorSpecs.Get(RjTemp));
                        }
                        break;
                    }
                    // An internal junction adds nothing unless the TC30X algorithm is used. Then
                    // it adds 0.2 °C for the first calibrator group or 0.1 °C for the second; the
                    // groups share no model, so at most one amount is added.
                    case RJModes.INTERNAL:
                    {
                        if (SpecsCalcAlgorithm == SpecsCalcAlgorithms.TC30X_TEMP_SPECS)
                        {
                            sensorMeasUncertainty.ChangeDeltaUnit(Unit.C);

                            // TC303 calibration related error
                            if (calibrator == Calibrators.CALRMDL_MC3 ||
                                calibrator == Calibrators.CALRMDL_TC303)
                            {
                                // Add TC303 error because of ambient temperature difference on 
                                // connectors
                                sensorMeasUncertainty.Value += new Value(0.2,
                                    Value.UseAwayFromZeroRounding);
                            }

                            // TC305 and TC305P calibration related error
                            if (calibrator == Calibrators.CALRMDL_TC305 ||
                                calibrator == Calibrators.CALRMDL_TC305P ||
                                calibrator == Calibrators.CALRMDL_MC5 ||
                                calibrator == Calibrators.CALRMDL_RDC501 ||
                                calibrator == Calibrators.CALRMDL_DUALSDC)
                            {
                                // Add TC305 error because of ambient temperature difference on 
                                // connectors
                                sensorMeasUncertainty.Value += new Value(0.1,
                                    Value.UseAwayFromZeroRounding);
                            }
                        }
                        break;
                    }
                }
            }
            

            if (TemperatureReferenceSensorSpecs != null)
            {
                if ((DataIOMethod == IOMethods.MEASURED) ||
                    (DataIOMethod == IOMethods.CONTROLLED_AND_MEASD))
                {
                    sensorMeasUncertainty = UncertaintySpecs.SqrtSum(sensorMeasUncertainty,
                        TemperatureReferenceSensorSpecs.Get(rdngValue));
                }
            }

            // Converted with the delta conversion, so an error in °C becomes the matching size in
            // the reading's unit.
            return sensorMeasUncertainty.GetNewDeltaUnit(rdngValue.Unit);
        }
        #endregion


        #region Private Methods
        /// <summary>
        /// Relies on Sensor being set. The reading is turned into the sensor's electrical output,
        /// the spec at that output is added, and the sum is turned back into a temperature. The
        /// distance from the displayed temperature is the error.
        /// </summary>
        private QuantityValue TC30x_TemperatureError(QuantityValue rdngTemp, QuantityValue envTemp)
        {
            /*
             * 1. Get the specs values of the displayed temperature in mV or Ohm
             *    *** Note: Temperature specs values are not very accurate, however, the error is expected to be insignificant here
             * 2. The specs value is then added to the mV / Ohm value
             * 3. Convert the FINAL mV / Ohm values back to temperature
             * 4. Returns the absolute difference of the temperature value before and after the mV / Ohm conversion as final temperature specs
             *  
            */

            // Get the specs value and add it to the reading
            MeasUnit mv_or_ohm = Sensor is SensorRTD ? Unit.ohm : Unit.mV;
            QuantityValue elDisplayedTemp = rdngTemp.GetNewUnit(Unit.C);
            QuantityValue elTemp = new QuantityValue(mv_or_ohm, Sensor.ElOutValue(elDisplayedTemp.Value.RawReading), int.MaxValue);
            QuantityValue TC30xSpecs = Get(elTemp, envTemp);
            // The spec is brought into the electrical unit before adding, so both terms are in mV
            // or both in ohm.
            double elTempPlusSpecs = TC30xSpecs.GetNewUnit(mv_or_ohm).Value.RawReading + elTemp.Value.RawReading;

            //Convert the mV or Ohm value back to temperature and calculate the FINAL difference
            double truncWaterTemp;

            // For RTD_TRUNC_COND sensors displaying below 50 °C, 50.0 replaces the displayed
            // temperature as TempValue's second argument; every other case passes the displayed
            // temperature.
            if (Sensor.Type == (int)Sensors.RTD_TRUNC_COND)
            {
                if (elDisplayedTemp.Value.RawReading < 50.0)
                    truncWaterTemp = Sensor.TempValue(elTempPlusSpecs, 50.0, 0.005);
                else
                    truncWaterTemp = Sensor.TempValue(elTempPlusSpecs, elDisplayedTemp.Value.RawReading, 0.005);
            }
            else
                truncWaterTemp = Sensor.TempValue(elTempPlusSpecs, elDisplayedTemp.Value.RawReading, 0.005);


            // Math.Abs makes the error never negative. It is stored in °C with resolution 2 and
            // then converted as a delta to the reading's unit.
            double TemperatureError = Math.Abs(truncWaterTemp - elDisplayedTemp.Value.RawReading);
            QuantityValue TC303Error = new QuantityValue(Unit.C, TemperatureError, 2);

            return TC303Error.GetNewDeltaUnit(rdngTemp.Unit);
        }
        #endregion
    }
}
