/*
 * Converts instrument temperature blocks into the application's sensor objects, and maps
 * measurement unit names to unit codes and back. GetSensor and GetExtSensor pick a sensor subclass
 * from the runtime type of the block or its sensor. They then either copy Callendar-Van Dusen
 * coefficients field by field or get a numeric code from GetSensorCodeByName, and finally copy the
 * block's temperature scale. UnitIsCurrent, GetUnitCodeByName and GetUnitNameByCode are pure
 * string and enum lookups with no shared state. The name-to-code direction ignores case, while the
 * code-to-name direction returns one fixed mixed-case spelling per code.
 */
using System;
using System.Runtime.Serialization.Json;


using Microsoft.Win32.SafeHandles;
using System.Windows.Forms;

using Vellelia.CWSI.Domain.ClientApi;
using Vellelia.CWSI.Domain.CommonApi;


using DordaLixInterface;       
using ValtaRa;

using Vellelia.CWSI.Domain.CommonApi;
using Vellelia.CWSI.Infrastructure.Adapter.CommonInterface;

namespace TeldaBex
{
    internal static partial class ConvertInstrument // Internals..
    {
        /// <summary>
        /// Builds the application's sensor object from an instrument temperature block. Only RTD
        /// and thermocouple blocks are supported, and any other block type throws
        /// ComStatusUnkownSensorFromInstrument. The tempSensorInELVILIX argument may be null. It is
        /// only consulted for the wire count of an RTD block.
        /// </summary>
        private static ValtaRa.MeasSensor GetSensor(DordaLixInterface.IOBlockTemperatureBase iotb, ValtaRa.MeasSensor tempSensorInELVILIX)
        {
            // Assigned in each supported branch before TempScale is set; a block that matches no
            // branch never uses it and reaches the throw at the end.
            ValtaRa.MeasSensor s;

            // RTD blocks are tested first and thermocouple blocks second. Any other temperature
            // block type falls through to the unknown-sensor exception.
            if (iotb is DordaLixInterface.IOBlockTemperatureRTD)
            {
                // A sensor defined by Callendar-Van Dusen coefficients has no code to look up, so
                // its symbol, A, B, C, R0, limits and resolution are copied one by one onto the
                // new object.
                if (iotb.Sensor is DordaLixInterface.CallendarVanDusenDefinedSensor)
                {
                    // The constructor argument 0 is only a starting value; the name and every
                    // coefficient are overwritten right after.
                    s = new ValtaRa.SensorCallendarVanDusen(0);

                    ((ValtaRa.SensorCallendarVanDusen)s).Name = ((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.Sensor).Symbol;
                    ((ValtaRa.SensorCallendarVanDusen)s).A = ((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.Sensor).A;
                    ((ValtaRa.SensorCallendarVanDusen)s).B = ((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.Sensor).B;
                    ((ValtaRa.SensorCallendarVanDusen)s).C = ((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.Sensor).C;
                    ((ValtaRa.SensorCallendarVanDusen)s).R0 = ((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.Sensor).R0;
                    ((ValtaRa.SensorCallendarVanDusen)s).LowLimit = ((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.Sensor).LowLimit;
                    ((ValtaRa.SensorCallendarVanDusen)s).HighLimit = ((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.Sensor).HighLimit;
                    ((ValtaRa.SensorCallendarVanDusen)s).resolution = (int)((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.Sensor).Resolution;

                    // Workaround. Special case where .NET-method (AddToEnd or InsertAfterSelected) is disabled and user tries to add PRT with ELVILIX442
                    // New symbol does not exist in CCI and we don't know if a sensor was used or not.
                    if (tempSensorInELVILIX != null && ((DordaLixInterface.IOBlockTemperatureRTD)iotb).WireCount == 0)
                    {
                        // The fallback runs only when a previous sensor was passed and the
                        // instrument reports 0 wires. The wire count is inherited only if the
                        // previous sensor has the same class. Example: WireCount 0 with a previous
                        // SensorCallendarVanDusen of 4 wires gives WiresNbr 4. WireCount 0 with a
                        // previous SensorRTD gives 0. WireCount 3 gives 3, whatever was passed.
                        if (tempSensorInELVILIX is ValtaRa.SensorCallendarVanDusen)
                            ((ValtaRa.SensorCallendarVanDusen)s).WiresNbr = ((ValtaRa.SensorCallendarVanDusen)tempSensorInELVILIX).WiresNbr;
                        else
                            ((ValtaRa.SensorCallendarVanDusen)s).WiresNbr = 0; // default value
                    }
                    else
                    {
                        ((ValtaRa.SensorCallendarVanDusen)s).WiresNbr = ((DordaLixInterface.IOBlockTemperatureRTD)iotb).WireCount;
                    }
                }
                else
                {
                    // A standard RTD is identified by the text of its sensor object, which is
                    // turned into an int code for the SensorRTD constructor. Coefficients are not
                    // copied here.
                    s = new ValtaRa.SensorRTD((int)GetSensorCodeByName(iotb.Sensor.ToString()));

                    // Workaround. Special case where .NET-method (AddToEnd or InsertAfterSelected) is disabled and user tries to add PRT with ELVILIX442
                    // New symbol does not exist in CCI and we don't know if a sensor was used or not.
                    if (tempSensorInELVILIX != null && ((DordaLixInterface.IOBlockTemperatureRTD)iotb).WireCount == 0)
                    {
                        // Same wire-count fallback as the Callendar-Van Dusen branch, checked
                        // against SensorRTD instead.
                        if (tempSensorInELVILIX is ValtaRa.SensorRTD)
                            ((ValtaRa.SensorRTD)s).WiresNbr = ((ValtaRa.SensorRTD)tempSensorInELVILIX).WiresNbr;
                        else
                            ((ValtaRa.SensorRTD)s).WiresNbr = 0; // default value
                    }
                    else
                    {
                        ((ValtaRa.SensorRTD)s).WiresNbr = ((DordaLixInterface.IOBlockTemperatureRTD)iotb).WireCount;
                    }
                }
                // The cast maps the scale by its numeric value, so the instrument's scale enum and
                // TempScales must keep matching values for the same scale.
                s.TempScale = (ValtaRa.Constants.TempScales)iotb.TemperatureScale;
                return s;

            }
            else if (iotb is DordaLixInterface.IOBlockTemperatureTC)
            {
                // Thermocouple sensors get no wire count and have no Callendar-Van Dusen path; the
                // sensor text is always resolved to a code.
                s = new ValtaRa.SensorTC((int)GetSensorCodeByName(iotb.Sensor.ToString()));

                s.TempScale = (ValtaRa.Constants.TempScales)iotb.TemperatureScale;
                return s;
            }

            // Reached for any temperature block that is neither an RTD nor a thermocouple block.
            throw new DordaLixInterface.CommunicationException(DordaLixInterface.ComStatus.ComStatusUnkownSensorFromInstrument);

        }

        /// <summary>
        /// Builds the sensor for a thermocouple block's external reference junction. The sensor is
        /// either a Callendar-Van Dusen sensor with copied coefficients or a coded SensorRTD; no
        /// wire count is set on either. The temperature scale comes from the thermocouple block. A
        /// null block throws the same unknown-sensor exception that GetSensor uses.
        /// </summary>
        private static ValtaRa.MeasSensor GetExtSensor(DordaLixInterface.IOBlockTemperatureTC iotb)
        {
            if (iotb != null)
            {
                ValtaRa.MeasSensor s;
                // Same coefficient copy as in GetSensor, but read from ExternalRJSensor instead of
                // Sensor.
                if (iotb.ExternalRJSensor is DordaLixInterface.CallendarVanDusenDefinedSensor)
                {
                    s = new ValtaRa.SensorCallendarVanDusen(0);

                    ((ValtaRa.SensorCallendarVanDusen)s).Name = ((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.ExternalRJSensor).Symbol;
                    ((ValtaRa.SensorCallendarVanDusen)s).A = ((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.ExternalRJSensor).A;
                    ((ValtaRa.SensorCallendarVanDusen)s).B = ((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.ExternalRJSensor).B;
                    ((ValtaRa.SensorCallendarVanDusen)s).C = ((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.ExternalRJSensor).C;
                    ((ValtaRa.SensorCallendarVanDusen)s).R0 = ((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.ExternalRJSensor).R0;
                    ((ValtaRa.SensorCallendarVanDusen)s).LowLimit = ((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.ExternalRJSensor).LowLimit;
                    ((ValtaRa.SensorCallendarVanDusen)s).HighLimit = ((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.ExternalRJSensor).HighLimit;
                    ((ValtaRa.SensorCallendarVanDusen)s).resolution = (int)((DordaLixInterface.CallendarVanDusenDefinedSensor)iotb.ExternalRJSensor).Resolution;
                }
                else
                {
                    // Unlike GetSensor, which passes the sensor's own ToString text, this looks up
                    // the code from the reference sensor's Symbol.
                    s = new ValtaRa.SensorRTD((int)GetSensorCodeByName(iotb.ExternalRJSensor.Symbol.ToString()));
                }
                // The scale is read from the thermocouple block itself, not from the
                // reference-junction sensor.
                s.TempScale = (ValtaRa.Constants.TempScales)iotb.TemperatureScale;
                return s;

            }

            // Only a null block reaches this point, since every non-null block returns above.
            throw new DordaLixInterface.CommunicationException(DordaLixInterface.ComStatus.ComStatusUnkownSensorFromInstrument);
        }

        #region Unit Name and code mapping + capabilities determination

        /// <summary>
        /// Decides is unit current or not. If not then it is voltage.
        /// </summary>
        /// <param name="unit"></param>
        /// <returns></returns>
        private static bool UnitIsCurrent(string unit)
        {
            // The exact comparison is made before upper-casing because ToUpper changes the micro
            // sign: Unicode maps U+00B5 to Greek capital mu U+039C. The original spelling
            // therefore has to be matched as it was passed in.
            if (unit == "µA") // workaround for undefined bug with String.ToUpper();
            {
                return (true);
            }

            // Upper-casing makes the check case-insensitive: "ma" becomes "MA" and returns true,
            // while "mV" becomes "MV" and returns false. Any string that is not a current unit,
            // including an unknown one, returns false, so voltage is decided only by elimination.
            string sUnit = unit.ToUpper();
            if (sUnit == "MA" || sUnit == "A" || sUnit == "µA")
            {
                return (true);
            }
            return (false);

        }

        /// <summary>
        /// Provides the unitcode that coresponds to the unit name. NB on case insesitive name
        /// </summary>
        /// <param name="name">Unit name</param>
        /// <returns>Unit code</returns>
        internal static ValtaRa.Constants.Units GetUnitCodeByName(string name)
        {
            // A null name maps to UNDEFINED instead of reaching ToUpper.
            if (name == null)
            {
                return ValtaRa.Constants.Units.UNDEFINED;
            }
            else switch (name)
                {
                    // Example: "µV" matches here and returns MICRO_V without being upper-cased.
                    case "µV":
                        return ValtaRa.Constants.Units.MICRO_V;
                    case "µA":
                        return ValtaRa.Constants.Units.MICRO_A;
                    case "1/MHZ (µS)":
                        return ValtaRa.Constants.Units.ONE_PER_MHZ;
                    case "µG":
                        return ValtaRa.Constants.Units.MICRO_G;

                    default:
                        // All other names are compared in upper case, so names that differ only in
                        // case share a code. Examples: "kPa", "KPA" and "kpa" all give KPA, "mPa"
                        // gives MPA, and "k" gives K.
                        switch (name.ToUpper())
                        {
                            // Electrical units: "mV" becomes "MV", which returns MV.
                            case "MV":
                                return ValtaRa.Constants.Units.MV;
                            case "V":
                                return ValtaRa.Constants.Units.V;
                            case "MA":
                                return ValtaRa.Constants.Units.MA;
                            case "A":
                                return ValtaRa.Constants.Units.A;
                            // Frequency units. The "1/…" entries below are the period units that
                            // GetUnitNameByCode spells as "1/Hz (s)" and similar.
                            case "HZ":
                                return ValtaRa.Constants.Units.HZ;
                            case "KHZ":
                                return ValtaRa.Constants.Units.KHZ;
                            case "MHZ":
                                return ValtaRa.Constants.Units.MHZ;

                            case "1/HZ (S)":
                                return ValtaRa.Constants.Units.S;
                            case "1/KHZ (MS)":
                                return ValtaRa.Constants.Units.MS;
                            case "1/MHZ (µS)":
                                return ValtaRa.Constants.Units.ONE_PER_MHZ;

                            case "CPH":
                                return ValtaRa.Constants.Units.CPH;
                            case "CPM":
                                return ValtaRa.Constants.Units.CPM;
                            case "OHM":
                                return ValtaRa.Constants.Units.OHM;
                            case "V (AC)":
                                return ValtaRa.Constants.Units.V_AC;
                            case "µV":
                                return ValtaRa.Constants.Units.MICRO_V;
                            case "µA":
                                return ValtaRa.Constants.Units.MICRO_A;
                            case "KOHM":
                                return ValtaRa.Constants.Units.KOHM;

                            // Pressure units. "²" has no upper-case form, so "kgf/cm²" upper-cases
                            // to "KGF/CM²" and matches that case.
                            case "PSI":
                                return ValtaRa.Constants.Units.PSI;
                            case "PA":
                                return ValtaRa.Constants.Units.PA;
                            case "KPA":
                                return ValtaRa.Constants.Units.KPA;
                            case "MPA":
                                return ValtaRa.Constants.Units.MPA;
                            case "MBAR":
                                return ValtaRa.Constants.Units.MBAR;
                            case "BAR":
                                return ValtaRa.Constants.Units.BAR;
                            case "MMH2O":
                                return ValtaRa.Constants.Units.MMH2O;
                            case "MH2O":
                                return ValtaRa.Constants.Units.MH2O;
                            case "MMHG":
                                return ValtaRa.Constants.Units.MMHG;
                            case "IWC":
                                return ValtaRa.Constants.Units.IWC;
                            case "AT":
                                return ValtaRa.Constants.Units.AT;
                            case "KGF/CM²":
                                return ValtaRa.Constants.Units.KGF_CM2;
                            case "INHG":
                                return ValtaRa.Constants.Units.INHG;
                            case "INH2O":
                                return ValtaRa.Constants.Units.INH2O;
                            case "FTH2O":
                                return ValtaRa.Constants.Units.FTH2O;
                            case "HPA":
                                return ValtaRa.Constants.Units.HPA;
                            case "KGF/M²":
                                return ValtaRa.Constants.Units.KGF_M2;
                            case "GF/CM²":
                                return ValtaRa.Constants.Units.GF_CM2;
                            case "KP/CM²":
                                return ValtaRa.Constants.Units.KP_CM2;
                            case "TORR":
                                return ValtaRa.Constants.Units.TORR;
                            case "ATM":
                                return ValtaRa.Constants.Units.ATM;


                            // Pressure units with a reference temperature. The "@", digits and "°"
                            // survive upper-casing, so "inHg@0°C" becomes "INHG@0°C".
                            case "INHG@0°C":
                                return ValtaRa.Constants.Units.INHG_AT_0_DEG_C;
                            case "MMHG@0°C":
                                return ValtaRa.Constants.Units.MMHG_AT_0_DEG_C;
                            case "CMHG":
                                return ValtaRa.Constants.Units.CMHG;
                            case "MHG":
                                return ValtaRa.Constants.Units.MHG;
                            case "CMH2O":
                                return ValtaRa.Constants.Units.CMH2O;
                            case "MMH2O@68°F":
                                return ValtaRa.Constants.Units.MMH2O68F;
                            case "INH2O@68°F":
                                return ValtaRa.Constants.Units.INH2O68F;
                            case "FTH2O@68°F":
                                return ValtaRa.Constants.Units.FTH2O68F;
                            case "MMH2O@4°C":
                                return ValtaRa.Constants.Units.MMH2O_AT_4C;
                            case "INH2O@4°C":
                                return ValtaRa.Constants.Units.INH2O_AT_4C;
                            case "FTH2O@4°C":
                                return ValtaRa.Constants.Units.FTH2O_AT_4C;
                            case "INH2O@60°F":
                                return ValtaRa.Constants.Units.INH2O60F;
                            case "LBF/FT²":
                                return ValtaRa.Constants.Units.LBF_FT2;
                            case "OZF/IN²":
                                return ValtaRa.Constants.Units.OZF_IN2;
                            case "CMH2O@4°C":
                                return ValtaRa.Constants.Units.CMH2O_AT_4C;
                            case "MMH2O@60°F":
                                return ValtaRa.Constants.Units.MMH2O_AT_60F;
                            case "CMH2O@60°F":
                                return ValtaRa.Constants.Units.CMH2O_AT_60F;
                            case "FTH2O@60°F":
                                return ValtaRa.Constants.Units.FTH2O_AT_60F;
                            case "CMH2O@68°F":
                                return ValtaRa.Constants.Units.CMH2O_AT_68F;

                            // Temperature units. "°Ré" upper-cases to "°RÉ" because É is the
                            // capital form of é, so that case is reached.
                            case "°C":
                                return ValtaRa.Constants.Units.DEG_C;
                            case "°F":
                                return ValtaRa.Constants.Units.DEG_F;
                            case "K":
                                return ValtaRa.Constants.Units.K;
                            case "°RA":
                                return ValtaRa.Constants.Units.DEG_RA;
                            case "°RÉ":
                                return ValtaRa.Constants.Units.DEG_RE;

                            // Mass units: "T" maps to TONNE, "TON" to UKTON and "SH TON" to SHTON,
                            // and the case is folded for each.
                            case "µG":
                                return ValtaRa.Constants.Units.MICRO_G;
                            case "MG":
                                return ValtaRa.Constants.Units.MILLI_G;
                            case "G":
                                return ValtaRa.Constants.Units.G;
                            case "KG":
                                return ValtaRa.Constants.Units.KG;
                            case "T":
                                return ValtaRa.Constants.Units.TONNE;
                            case "TON":
                                return ValtaRa.Constants.Units.UKTON;
                            case "SH TON":
                                return ValtaRa.Constants.Units.SHTON;
                            case "LB":
                                return ValtaRa.Constants.Units.LB;
                            case "OZ":
                                return ValtaRa.Constants.Units.OZ;
                            case "OZ APOTH":
                                return ValtaRa.Constants.Units.OZ_APOTH;
                            case "OZ TR":
                                return ValtaRa.Constants.Units.OZ_TR;
                            case "CARAT":
                                return ValtaRa.Constants.Units.CARAT;

                            // Time units, matched in upper case, so "day" and "Day" both give DAY.
                            case "DAY":
                                return ValtaRa.Constants.Units.DAY;
                            case "WEEK":
                                return ValtaRa.Constants.Units.WEEK;
                            case "MONTH":
                                return ValtaRa.Constants.Units.MONTH;
                            case "YEAR":
                                return ValtaRa.Constants.Units.YEAR;
                            // Every unrecognised name returns UNDEFINED, including the empty
                            // string and the unit names that this switch does not list.
                            default:
                                return ValtaRa.Constants.Units.UNDEFINED;
                        }
                }
        }

        /// <summary>
        /// Returns the UnitName that coresponds to unitcode
        /// </summary>
        /// <param name="unit">Unit code</param>
        /// <returns>Unit name</returns>
        internal static string GetUnitNameByCode(ValtaRa.MeasUnit unit)
        {
            // UnitCode is cast to the Units enum, so only codes with a listed case get a fixed
            // display spelling.
            switch ((ValtaRa.Constants.Units)unit.UnitCode)
            {
                // Mass names in lower case; for example TONNE gives "t", and GetUnitCodeByName
                // turns "t" back into TONNE by upper-casing it to "T".
                case ValtaRa.Constants.Units.CARAT:
                    return "carat";
                case ValtaRa.Constants.Units.OZ_TR:
                    return "oz tr";
                case ValtaRa.Constants.Units.OZ_APOTH:
                    return "oz apoth";
                case ValtaRa.Constants.Units.OZ:
                    return "oz";
                case ValtaRa.Constants.Units.LB:
                    return "lb";
                case ValtaRa.Constants.Units.SHTON:
                    return "sh ton";
                case ValtaRa.Constants.Units.UKTON:
                    return "ton";
                case ValtaRa.Constants.Units.TONNE:
                    return "t";
                case ValtaRa.Constants.Units.KG:
                    return "kg";
                case ValtaRa.Constants.Units.G:
                    return "g";
                case ValtaRa.Constants.Units.MILLI_G:
                    return "mg";
                case ValtaRa.Constants.Units.MICRO_G:
                    return "µg";


                // Period units spelled as the reciprocal of a frequency, with the time unit in
                // parentheses.
                case ValtaRa.Constants.Units.ONE_PER_MHZ:
                    return "1/MHz (µs)";
                case ValtaRa.Constants.Units.MS:
                    return "1/kHz (ms)";
                case ValtaRa.Constants.Units.S:
                    return "1/Hz (s)";

                // Water and mercury column units with their reference temperature appended after
                // "@".
                case ValtaRa.Constants.Units.CMH2O_AT_68F:
                    return "cmH2O@68°F";
                case ValtaRa.Constants.Units.FTH2O_AT_60F:
                    return "ftH2O@60°F";
                case ValtaRa.Constants.Units.CMH2O_AT_60F:
                    return "cmH2O@60°F";
                case ValtaRa.Constants.Units.MMH2O_AT_60F:
                    return "mmH2O@60°F";
                case ValtaRa.Constants.Units.CMH2O_AT_4C:
                    return "cmH2O@4°C";
                case ValtaRa.Constants.Units.OZF_IN2:
                    return "ozf/in²";
                case ValtaRa.Constants.Units.LBF_FT2:
                    return "lbf/ft²";
                case ValtaRa.Constants.Units.INH2O60F:
                    return "inH2O@60°F";
                case ValtaRa.Constants.Units.FTH2O_AT_4C:
                    return "ftH2O@4°C";
                case ValtaRa.Constants.Units.INH2O_AT_4C:
                    return "inH2O@4°C";
                case ValtaRa.Constants.Units.MMH2O_AT_4C:
                    return "mmH2O@4°C";
                case ValtaRa.Constants.Units.FTH2O68F:
                    return "ftH2O@68°F";
                case ValtaRa.Constants.Units.INH2O68F:
                    return "inH2O@68°F";
                case ValtaRa.Constants.Units.MMH2O68F:
                    return "mmH2O@68°F";

                case ValtaRa.Constants.Units.CMH2O:
                    return "cmH2O";
                case ValtaRa.Constants.Units.MHG:
                    return "mHg";
                case ValtaRa.Constants.Units.CMHG:
                    return "cmHg";
                case ValtaRa.Constants.Units.MMHG_AT_0_DEG_C:
                    return "mmHg@0°C";
                case ValtaRa.Constants.Units.INHG_AT_0_DEG_C:
                    return "inHg@0°C";

                // "kohm" and "ohm" are returned in lower case; GetUnitCodeByName upper-cases them
                // to "KOHM" and "OHM".
                case ValtaRa.Constants.Units.KOHM:
                    return "kohm";
                case ValtaRa.Constants.Units.MICRO_A:
                    return "µA";
                case ValtaRa.Constants.Units.MICRO_V:
                    return "µV";
                case ValtaRa.Constants.Units.V_AC:
                    return "V (AC)";
                case ValtaRa.Constants.Units.OHM:
                    return "ohm";

                // Time units, returned as lower-case words.
                case ValtaRa.Constants.Units.YEAR:
                    return "year";
                case ValtaRa.Constants.Units.MONTH:
                    return "month";
                case ValtaRa.Constants.Units.WEEK:
                    return "week";
                case ValtaRa.Constants.Units.DAY:
                    return "day";

                // Pressure names keep SI capitalisation, such as "hPa", "MPa" and "kPa", for
                // display.
                case ValtaRa.Constants.Units.ATM:
                    return "atm";
                case ValtaRa.Constants.Units.TORR:
                    return "torr";
                case ValtaRa.Constants.Units.KP_CM2:
                    return "kp/cm²";
                case ValtaRa.Constants.Units.GF_CM2:
                    return "gf/cm²";
                case ValtaRa.Constants.Units.KGF_M2:
                    return "kgf/m²";
                case ValtaRa.Constants.Units.HPA:
                    return "hPa";
                case ValtaRa.Constants.Units.FTH2O:
                    return "ftH2O";
                case ValtaRa.Constants.Units.INH2O:
                    return "inH2O";
                case ValtaRa.Constants.Units.INHG:
                    return "inHg";
                case ValtaRa.Constants.Units.KGF_CM2:
                    return "kgf/cm²";
                case ValtaRa.Constants.Units.AT:
                    return "at";
                case ValtaRa.Constants.Units.IWC:
                    return "iwc";
                case ValtaRa.Constants.Units.MMHG:
                    return "mmHg";
                case ValtaRa.Constants.Units.MH2O:
                    return "mH2O";
                case ValtaRa.Constants.Units.MMH2O:
                    return "mmH2O";
                case ValtaRa.Constants.Units.BAR:
                    return "bar";
                case ValtaRa.Constants.Units.MBAR:
                    return "mbar";
                case ValtaRa.Constants.Units.MPA:
                    return "MPa";
                case ValtaRa.Constants.Units.KPA:
                    return "kPa";
                case ValtaRa.Constants.Units.PA:
                    return "Pa";

                // Temperature scale names keep their accents and degree signs, for example "°Ré"
                // and "°Ra".
                case ValtaRa.Constants.Units.DEG_RE:
                    return "°Ré";
                case ValtaRa.Constants.Units.DEG_RA:
                    return "°Ra";
                case ValtaRa.Constants.Units.PSI:
                    return "psi";
                case ValtaRa.Constants.Units.K:
                    return "K";
                case ValtaRa.Constants.Units.DEG_F:
                    return "°F";
                case ValtaRa.Constants.Units.DEG_C:
                    return "°C";

                // Frequency and electrical names use conventional mixed case; for example KHZ
                // gives "kHz" and MV gives "mV".
                case ValtaRa.Constants.Units.CPM:
                    return "cpm";
                case ValtaRa.Constants.Units.CPH:
                    return "cph";
                case ValtaRa.Constants.Units.MHZ:
                    return "MHz";
                case ValtaRa.Constants.Units.KHZ:
                    return "kHz";
                case ValtaRa.Constants.Units.HZ:
                    return "Hz";
                case ValtaRa.Constants.Units.A:
                    return "A";
                case ValtaRa.Constants.Units.MA:
                    return "mA";
                case ValtaRa.Constants.Units.V:
                    return "V";
                case ValtaRa.Constants.Units.MV:
                    return "mV";

            }
            // Codes without a case here, including UNDEFINED, fall back to the unit's own Symbol.
            return unit.Symbol;
        }

        #endregion
    }


}
