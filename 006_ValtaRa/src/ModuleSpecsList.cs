/*
 * Holds a list of ModuleSpecs and picks the one specification that applies to a given reading.
 * GetSpecs drives the selection. GetSuitableSpecsList first filters by quantity, reference unit,
 * I/O method, range and sensor details. RemoveSpecsWithoutTempSensor and
 * ResolveIndividualRjModeList then prefer temperature specs that carry a sensor or a reference
 * junction. CheckSpecsTimeSpan keeps those valid for the calibration and use dates with the
 * shortest validity span, and GetWorstSpecs returns the one with the largest error at the reading.
 * Each filter builds or edits a working list, so the collection itself is left unchanged.
 */
using System;
using System.Collections;

using ValtaRa.Exceptions;
using ValtaRa.Constants;

namespace ValtaRa
{
    /// <summary>
    /// Summary description for ModuleSpecsList.
    /// </summary>
    [Serializable]
    public class ModuleSpecsList : CollectionBase
    {
        #region Properties
        /// <summary>
        /// Reads wrap around because the index is taken modulo Count: with three entries, index 4
        /// returns entry 1. An empty list gives null instead of throwing. A negative index stays
        /// negative after %, so InnerList throws ArgumentOutOfRangeException.
        /// </summary>
        public ModuleSpecs this[int indx] 
        {
             get 
             {
                if (Count <= 0)
                    return null;

                return (ModuleSpecs) InnerList[indx % Count]; }
        }
 #endregion

        #region Public Methods
        /// <summary>
        /// A null spec is not stored, and -1 is returned in place of a list position.
        /// </summary>
        public int Add(ModuleSpecs specs)
        {
            if (specs != null)
                return InnerList.Add(specs);
            else
                return -1;
        }
        #endregion

        #region Private Methods
        /// <summary>
        /// Builds a new list of the entries that fit the reading value and its I/O block, keeping
        /// this list's order. Each check below rejects a spec with continue, so a spec reaches the
        /// Add at the end only after passing all of them.
        /// </summary>
        private ModuleSpecsList GetSuitableSpecsList(QuantityValue rdngValue, IOBlock rdngEntity)
        {
            ModuleSpecsList suitableSpecsList = new ModuleSpecsList();

            foreach (ModuleSpecs specs in InnerList)
            {
                // Quantity and reference unit must both match the block's unit before anything
                // else is looked at.
                if (specs.Range.Unit.QuantityCode != rdngEntity.Unit.QuantityCode)
                    continue;
                if (specs.Range.Unit.RefUnit != rdngEntity.Unit.RefUnit)
                    continue;

                // For the three controlled methods a spec written for MEASURED also fits. A
                // CONTROLLED reading therefore accepts CONTROLLED or MEASURED specs but not
                // CONTROLLED_AND_KEYED ones. Every other method needs an exact match.
                bool controlled_io_method = 
                    rdngEntity.DataIOMethod == IOMethods.CONTROLLED_AND_KEYED ||
                    rdngEntity.DataIOMethod == IOMethods.CONTROLLED ||
                    rdngEntity.DataIOMethod == IOMethods.CONTROLLED_AND_MEASD;

                if (controlled_io_method)
                {
                    bool matching_io_method = 
                        specs.DataIOMethod == rdngEntity.DataIOMethod ||
                        specs.DataIOMethod == IOMethods.MEASURED;
                    if (!matching_io_method)
                        continue;
                }
                else
                {
                    if (specs.DataIOMethod != rdngEntity.DataIOMethod)
                        continue;
                }

                // Mass specs skip the range test; all other specs must contain the reading value
                // in their range.
                if (!(specs is MassModuleSpecs) && !(specs.Range.InsideRange(rdngValue)))
                    continue;
                
                // The type-specific checks run only when spec and block types pair up. Any other
                // pairing falls to the final else and is kept only for mass with mass or value
                // with value.
                if (specs is PressureModuleSpecs && 
                    rdngEntity is IOBlockPressure)
                {
                    // UNDEFINED on the spec side acts as a wildcard for gauge type, and the same
                    // holds for wire count below.
                    if ((((PressureModuleSpecs)specs).PressureType != PressureTypes.UNDEFINED) &&
                        ((int)((PressureModuleSpecs)specs).PressureType != ((IOBlockPressure)rdngEntity).PressureType))
                        continue;
                }
                else if (specs is ElectricalModuleSpecs && 
                    rdngEntity is IOBlockElectrical)
                {
                    if ((((ElectricalModuleSpecs)specs).WireCount != WireCounts.UNDEFINED) &&
                        ((int)((ElectricalModuleSpecs)specs).WireCount != ((IOBlockElectrical)rdngEntity).WiresNbr))
                        continue;
                }
                else if (specs is TemperatureModuleSpecs && 
                    rdngEntity is IOBlockTemperature)
                {
                    TemperatureModuleSpecs spec = specs as TemperatureModuleSpecs;
                    IOBlockTemperature rdng = rdngEntity as IOBlockTemperature;

                    // A missing reading sensor is tolerated only for CONTROLLED_AND_MEASD, and then
                    // only by a spec without a sensor, since a spec's sensor is compared with it below.
                    if (rdng.TempSensor == null &&
                        (rdng.DataIOMethod != IOMethods.CONTROLLED_AND_MEASD || spec.Sensor != null))
                        continue;

                    // With a spec sensor, scale and type are checked first, then the sensor
                    // family's own details: the junction for thermocouples and the wire count for
                    // RTDs.
                    if (spec.Sensor != null)
                    {
                        // All and None scales and an UNDEFINED sensor type on the spec side match any
                        // reading sensor.
                        if ((spec.Sensor.TempScale != TempScales.All && 
                                spec.Sensor.TempScale != TempScales.None &&
                                spec.Sensor.TempScale != rdng.TempSensor.TempScale) ||
                            (spec.Sensor.Type != (int)Sensors.UNDEFINED &&
                                spec.Sensor.Type != rdng.TempSensor.Type))
                            continue;

                        // A thermocouple spec without RJ puts no limit on the reading's junction;
                        // the junction checks run only when the spec names one.
                        if (spec.Sensor is SensorTC && rdng.TempSensor is SensorTC)
                        {
                            SensorTC spec_sensor = spec.Sensor as SensorTC;
                            SensorTC rdng_sensor = rdng.TempSensor as SensorTC;

                            if (spec_sensor.RJ != null)
                            {
                                // When the spec names a junction, the reading's junction must use
                                // the same mode. A reading TC without RJ does not match it.
                                if (rdng_sensor.RJ == null || spec_sensor.RJ.Mode != rdng_sensor.RJ.Mode)
                                    continue;

                                // For an external junction the reading's RJ is cast to ExternalRJ
                                // after the equal-mode check above. A spec junction sensor, when
                                // set, must match the reading's junction sensor in type. For RTD
                                // or Callendar-Van Dusen sensors it must also match in wire count,
                                // unless the spec's count is UNDEFINED.
                                if (spec_sensor.RJ is ExternalRJ)
                                {
                                    if (((ExternalRJ)spec_sensor.RJ).Sensor != null)
                                    {
                                        if (((ExternalRJ)rdng_sensor.RJ).Sensor == null ||
                                            ((ExternalRJ)spec_sensor.RJ).Sensor.Type != 
                                            ((ExternalRJ)rdng_sensor.RJ).Sensor.Type)
                                            continue;

                                        if (((ExternalRJ)spec_sensor.RJ).Sensor != null)
                                        {
                                            if (((ExternalRJ)spec_sensor.RJ).Sensor is SensorRTD)
                                            {
                                                if (((SensorRTD)((ExternalRJ)spec_sensor.RJ).Sensor).WiresNbr != (int)WireCounts.UNDEFINED &&
                                                  ((SensorRTD)((ExternalRJ)spec_sensor.RJ).Sensor).WiresNbr !=
                                                  ((SensorRTD)((ExternalRJ)rdng_sensor.RJ).Sensor).WiresNbr)
                                                    continue;
                                            }
                                            else
                                            if (((ExternalRJ)spec_sensor.RJ).Sensor is SensorCallendarVanDusen)
                                            {
                                                if (((SensorCallendarVanDusen)((ExternalRJ)spec_sensor.RJ).Sensor).WiresNbr != (int)WireCounts.UNDEFINED &&
                                                  ((SensorCallendarVanDusen)((ExternalRJ)spec_sensor.RJ).Sensor).WiresNbr !=
                                                  ((SensorCallendarVanDusen)((ExternalRJ)rdng_sensor.RJ).Sensor).WiresNbr)
                                                    continue;
                                            }
                                        }
                                    }
                                }
                            }
                        }
                        else if (spec.Sensor is SensorRTD && rdng.TempSensor is SensorRTD)
                        {
                            // An UNDEFINED wire count on the spec accepts any reading RTD; any
                            // other spec count must equal the reading's WiresNbr.
                            if ((((SensorRTD)spec.Sensor).WiresNbr != (int)WireCounts.UNDEFINED) &&
                                (((SensorRTD)spec.Sensor).WiresNbr != (((SensorRTD)rdng.TempSensor).WiresNbr)))
                                continue;
                        }
                    }
                    else
                    {
                        // A spec without a sensor fits only readings with one of the three
                        // controlled I/O methods. Readings of any other method need a spec with a
                        // sensor.
                        if (!(rdng.DataIOMethod == IOMethods.CONTROLLED_AND_KEYED ||
                              rdng.DataIOMethod == IOMethods.CONTROLLED ||
                              rdng.DataIOMethod == IOMethods.CONTROLLED_AND_MEASD))
                            continue;
                    }
                    
                }
                else if (!((specs is MassModuleSpecs &&
                      rdngEntity is IOBlockMass) || 
                      (specs is ValueModuleSpecs && 
                      rdngEntity is IOBlockValue)))
                    continue;

                suitableSpecsList.Add(specs);
            }

            return suitableSpecsList;
        }

        /// <summary>
        /// Keeps the specs that IsSpecsValid accepts for the two dates and, among several, only
        /// those with the shortest SpecsTimeSpan; ties are all kept. When nothing is valid, the
        /// input list is returned as is, so GetWorstSpecs still has candidates.
        /// </summary>
        private ModuleSpecsList CheckSpecsTimeSpan(ModuleSpecsList select_list, DateTime CalibrationDate,
                                                    DateTime comparisonDate)
        {
            ModuleSpecsList bestFound = new ModuleSpecsList();
            TimeSpan shortestTime;

            for (int i = 0; i < select_list.Count; i++)
            {
                if (select_list[i].IsSpecsValid(CalibrationDate, comparisonDate))
                    bestFound.Add(select_list[i]);
            }

            if (bestFound.Count < 1)
                return select_list;

            if (bestFound.Count == 1)
                return bestFound;

            shortestTime = System.TimeSpan.MaxValue;

            // Example with spans 3, 1, 2. The first 3 becomes the shortest and the scan restarts,
            // then 1 replaces it and the scan restarts again. On that pass 3 is removed as longer,
            // and then 2 is removed, leaving only the spec with span 1.
            for (int i = 0; i < bestFound.Count; i++)
            {
                if (bestFound[i].SpecsTimeSpan == shortestTime)
                    continue;

                if (bestFound[i].SpecsTimeSpan < shortestTime)
                {
                    shortestTime = bestFound[i].SpecsTimeSpan;
                    // Setting i to -1 restarts the scan at 0 after the loop increment, so earlier
                    // entries with a longer span are removed on the next pass.
                    i = -1;
                }
                else
                {
                    // A longer span is dropped, and i-- makes the next iteration look at the entry
                    // that shifted into this slot.
                    bestFound.RemoveAt(i);
                    i--;
                    continue;
                }
            }

            return bestFound;
        }

        /// <summary>
        /// Needs at least one entry. Starting from the first spec, it evaluates each spec's error
        /// at the reading and keeps the spec with the strictly largest error, so on ties the
        /// earlier one wins. Only specs with the same algorithm as the current pick are compared;
        /// since the pick only ever changes to such a spec, this is the first entry's algorithm.
        /// </summary>
        private ModuleSpecs GetWorstSpecs(ModuleSpecsList select_list, QuantityValue rdngValue)
        {
            /*
             * Calculating TC303 specs by a regular way does not work because the gradual change
             * of specs error at certain regions. To calculate the worst TC303 errors, find out
             * the error of temperature reading first, then the actual specs error is within the 
             * range of that error value.
            */
            if (select_list[0].SpecsCalcAlgorithm == SpecsCalcAlgorithms.TC30X_TEMP_SPECS)
                rdngValue = new QuantityValue(((TemperatureModuleSpecs)select_list[0]).Sensor is SensorRTD ? Unit.ohm : Unit.mV, ((TemperatureModuleSpecs)select_list[0]).Sensor.ElOutValue(rdngValue.Value.RawReading), int.MaxValue); // convert unit temperature to mV or Ohm

            // For the TC30X algorithm the reading was replaced above by the first spec's sensor
            // output (ohm for an RTD sensor, otherwise mV), and every spec is evaluated at that
            // value. The replacement is local, so the caller's QuantityValue is not changed.
            QuantityValue maxError = select_list[0].Get(rdngValue).GetNewDeltaUnit(rdngValue.Unit);
            ModuleSpecs bestSpecs = select_list[0];

            for (int i = 1; i < select_list.Count; i++)
            {
                if (bestSpecs.SpecsCalcAlgorithm == select_list[i].SpecsCalcAlgorithm)
                {
                    UncertaintySpecs specs = select_list[i];

                    // Each error is brought into maxError's unit with the delta conversion, so
                    // specs in different units of one quantity are compared on one scale.
                    if (specs.Get(rdngValue).GetNewDeltaUnit(maxError.Unit).Value > maxError.Value)
                    {
                        maxError = specs.Get(rdngValue).GetNewDeltaUnit(maxError.Unit);
                        bestSpecs = select_list[i];
                    }
                }
            }

            return bestSpecs;
        }

        /// <summary>
        /// If any thermocouple spec in the list names a reference junction, the thermocouple specs
        /// without one are removed. Non-TC specs stay in every case. With no junction-bearing TC
        /// spec the list is left alone, and a single-entry list is never emptied.
        /// </summary>
        private void ResolveIndividualRjModeList(ref ModuleSpecsList specs_list)
        {
            bool IndividualRjModeListExists = false;

            for (int i = 0; i < specs_list.Count; i++)
            {
                TemperatureModuleSpecs specs = specs_list[i] as TemperatureModuleSpecs;

                if (specs != null)
                {
                    if (specs.Sensor is SensorTC)
                    {
                        SensorTC sensor = specs.Sensor as SensorTC;

                        if (sensor.RJ != null)
                            IndividualRjModeListExists = true;
                    }
                }
            }

            if (!IndividualRjModeListExists)
                return;

            // Remove all specs without RJ information
            for (int i = 0; i < specs_list.Count; i++)
            {
                TemperatureModuleSpecs specs = specs_list[i] as TemperatureModuleSpecs;

                if (specs != null)
                {
                    if (specs.Sensor is SensorTC)
                    {
                        SensorTC sensor = specs.Sensor as SensorTC;

                        if (sensor.RJ == null)
                        {
                            // RemoveAt shifts the later entries down, so i-- stops the loop from
                            // skipping the next one.
                            specs_list.RemoveAt(i);
                            i--;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// If at least one temperature spec carries a sensor, every temperature spec without a
        /// sensor is removed. When none carries one nothing is removed, so this step never drops
        /// all temperature specs.
        /// </summary>
        private void RemoveSpecsWithoutTempSensor(ref ModuleSpecsList specs_list)
        {
            int count = 0;

            for (int i = 0; i < specs_list.Count; i++)
            {
                TemperatureModuleSpecs specs = specs_list[i] as TemperatureModuleSpecs;

                if (specs != null && specs.Sensor != null)
                    count++;
            }

            if (count > 0)
            {
                for (int i = 0; i < specs_list.Count; i++)
                {
                    TemperatureModuleSpecs specs = specs_list[i] as TemperatureModuleSpecs;

                    if (specs != null && specs.Sensor == null)
                    {
                        specs_list.RemoveAt(i);
                        i--;
                    }
                }
            }
        }
        #endregion

        #region Global Public Methods
        /// <summary>
        /// Returns null when nothing fits and the single fit directly, with no date or worst-case
        /// step. Otherwise it returns the worst-case spec from the date-filtered candidates. The
        /// date filter runs only when use_date is not earlier than calibrated_date; otherwise all
        /// candidates go to GetWorstSpecs.
        /// </summary>
        public ModuleSpecs GetSpecs(QuantityValue rdngValue, IOBlock rdngEntity,
            DateTime calibrated_date, DateTime use_date)
        {
            // Step 1:
            // Get all suitable specs from the list
            ModuleSpecsList suitableSpecs_list = this.GetSuitableSpecsList(rdngValue, rdngEntity);

            // The sensor filter runs only with two or more candidates, so a lone sensorless
            // temperature spec is kept.
            if (suitableSpecs_list.Count > 1)
                RemoveSpecsWithoutTempSensor(ref suitableSpecs_list);

            ResolveIndividualRjModeList(ref suitableSpecs_list);

            if (suitableSpecs_list.Count < 1)
                return null;

            if (suitableSpecs_list.Count == 1)
                return suitableSpecs_list[0];

            // Step 2:
            // From the suitable Specs, select the most suitable Specification according to the use date and calibration date
            if (use_date >= calibrated_date)
                suitableSpecs_list = CheckSpecsTimeSpan(suitableSpecs_list, calibrated_date, use_date);

            // Step 3:
            // From the Specifications that was selected at Step 2, select the worst condition Specification
            return GetWorstSpecs(suitableSpecs_list, rdngValue);
        }

        /// <summary>
        /// Takes the range high value of the first entry only, and gives null for an empty list.
        /// </summary>
        public QuantityValue GetConventionalMass()
        {
            if (InnerList.Count > 0)
                return ((ModuleSpecs)InnerList[0]).Range.HighQty;
            else
                return null;
        }

        /// <summary>
        /// Takes the range low value of the first entry only, and gives null for an empty list.
        /// </summary>
        public QuantityValue GetNominalMass()
        {
            if (InnerList.Count > 0)
                return ((ModuleSpecs)InnerList[0]).Range.LowQty;
            else
                return null;
        }
        #endregion
    }
}
