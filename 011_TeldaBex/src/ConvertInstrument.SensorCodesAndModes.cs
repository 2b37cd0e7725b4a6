/*
 * Translates instrument-side identifiers into application enums: a sensor display string becomes a
 * Constants.Sensors code, and a ProcedureXmtr.CalibrationMethods value becomes one
 * Constants.RdngAccModes value and one Constants.PntAdvModes value. Each method is a stateless
 * switch with no shared state, so calls need no particular order. Every input not listed is
 * rejected by throwing CommunicationException, and no fallback value is ever returned. The two
 * calibration-method mappings are meant to be read together, because each method is split into two
 * independent settings.
 */
using System.Linq;

using DordaLixInterface;

using ValtaRa;
using SelsaRel;

using ValleRo;
using Constants = ValtaRa.Constants;

namespace TeldaBex
{
    // Converts communication library data to application data types.
    internal static partial class ConvertInstrument
    {
        /// <summary>
        /// Matches the whole string by exact, case-sensitive ordinal comparison. Spacing and the α
        /// and π characters must therefore match a case label character for character. Nothing is
        /// trimmed, split or normalised first. The method is internal, so other code in the
        /// assembly can call it, unlike the two private mappings below.
        /// </summary>
        internal static Constants.Sensors GetSensorCodeByName(string name)
        {
            // A null name matches no case label and reaches default, so it throws like any unknown
            // name.
            switch (name)
            {
                // Labels that share a prefix but differ in the α suffix, such as Pt1 α385 and Pt1
                // α3926, are separate keys and return separate codes.
                case "Pt1 α385": return Constants.Sensors.RTD_PT1_385;
                case "Pt1 α3926": return Constants.Sensors.RTD_PT1_3926;
                case "Pt1 α391": return Constants.Sensors.RTD_PT1_391;
                case "Pt1 α375": return Constants.Sensors.RTD_PT1_375;
                case "Pt1 α389": return Constants.Sensors.RTD_PT1_389;
                case "Pt1 α3923": return Constants.Sensors.RTD_PT1_3923;
                case "Ni1 α672": return Constants.Sensors.RTD_NI1_672;
                case "Cu1 α427": return Constants.Sensors.RTD_CU1_427;
                // This label has no number after Cu, unlike its neighbours. Only that exact text
                // maps to RTD_CU1_426, so "Cu1 α426" falls through to default.
                case "Cu α426": return Constants.Sensors.RTD_CU1_426;
                case "NiFe1 α518": return Constants.Sensors.RTD_NIFE1_518;
                case "NiFe1 α527": return Constants.Sensors.RTD_NIFE1_527;
                case "NiFe1 α262": return Constants.Sensors.RTD_NIFE1_262;
                case "Pt50 α385": return Constants.Sensors.RTD_PT50_385;
                case "Pt100 α385": return Constants.Sensors.RTD_PT100_385;
                case "Pt200 α385": return Constants.Sensors.RTD_PT200_385;
                case "Pt400 α385": return Constants.Sensors.RTD_PT400_385;
                case "Pt500 α385": return Constants.Sensors.RTD_PT500_385;
                case "Pt1000 α385": return Constants.Sensors.RTD_PT1000_385;
                case "Pt25 α3926": return Constants.Sensors.RTD_PT25_3926;
                case "Pt100 α3926": return Constants.Sensors.RTD_PT100_3926;
                case "Pt200 α3926": return Constants.Sensors.RTD_PT200_3926;
                case "Pt470 α3926": return Constants.Sensors.RTD_PT470_3926;
                case "Pt500 α3926": return Constants.Sensors.RTD_PT500_3926;
                case "Pt100 α391": return Constants.Sensors.RTD_PT100_391;
                case "Pt500 α391": return Constants.Sensors.RTD_PT500_391;
                case "Pt100 α375": return Constants.Sensors.RTD_PT100_375;
                case "Pt1000 α375": return Constants.Sensors.RTD_PT1000_375;
                case "Pt100 α389": return Constants.Sensors.RTD_PT100_389;
                case "Pt10 α3923": return Constants.Sensors.RTD_PT10_3923;
                case "Pt100 α3923": return Constants.Sensors.RTD_PT100_3923;
                case "Ni50 α672": return Constants.Sensors.RTD_NI50_672;
                case "Ni100 α672": return Constants.Sensors.RTD_NI100_672;
                case "Ni120 α672": return Constants.Sensors.RTD_NI120_672;
                case "Ni1000 α672": return Constants.Sensors.RTD_NI1000_672;
                case "Cu10 α427": return Constants.Sensors.RTD_CU10_427;
                case "Cu100 α427": return Constants.Sensors.RTD_CU100_427;
                case "100M α428": return Constants.Sensors.RTD_100M_428;
                case "NiFe1000 α527": return Constants.Sensors.RTD_NIFE1000_527;
                case "NiFe2000 α527": return Constants.Sensors.RTD_NIFE2000_527;
                case "NiFe3000 α262": return Constants.Sensors.RTD_NIFE3000_262;
                case "Ni1 α618": return Constants.Sensors.RTD_NI1_618;
                case "1π α391": return Constants.Sensors.RTD_PT1P_391;
                // The suffixed label is its own key with its own code. Because names are not
                // split, "1π α391 rp. 21" never matches the shorter label above.
                case "1π α391 rp. 21": return Constants.Sensors.RTD_PT1PRP21_391;
                case "1H α617": return Constants.Sensors.RTD_NI1H_617;
                case "1M α426": return Constants.Sensors.RTD_CU1M_426;
                case "1M α428": return Constants.Sensors.RTD_CU1M_428;
                case "10π α391": return Constants.Sensors.RTD_PT10P_391;
                case "50π α391": return Constants.Sensors.RTD_50P_391;
                case "100π α391": return Constants.Sensors.RTD_100P_391;
                case "500π α391": return Constants.Sensors.RTD_PT500P_391;
                case "46π α391 rp. 21": return Constants.Sensors.RTD_PT46PRP21_391;
                case "Ni50 α618": return Constants.Sensors.RTD_NI50_618;
                case "Ni100 α618": return Constants.Sensors.RTD_NI100_618;
                case "Ni120 α618": return Constants.Sensors.RTD_NI120_618;
                case "Ni1000 α618": return Constants.Sensors.RTD_NI1000_618;
                case "100H α617": return Constants.Sensors.RTD_NI100H_617;
                case "Cu10 α426": return Constants.Sensors.RTD_CU10_426;
                case "Cu50 α426": return Constants.Sensors.RTD_CU50_426;
                case "Cu53 α426": return Constants.Sensors.RTD_CU53_426;
                case "Cu100 α426": return Constants.Sensors.RTD_CU100_426;
                case "10M α426": return Constants.Sensors.RTD_CU10M_426;
                case "50M α426": return Constants.Sensors.RTD_CU50M_426;
                // This label and the one below both return RTD_CU53M_426. The mapping is therefore
                // not one-to-one, and a code cannot be turned back into a unique name by searching
                // these labels.
                case "53M α426 rp. 23": return Constants.Sensors.RTD_CU53M_426;
                case "53M α426": return Constants.Sensors.RTD_CU53M_426;
                case "100M α426": return Constants.Sensors.RTD_CU100M_426;
                case "10M α428": return Constants.Sensors.RTD_CU10M_428;
                case "50M α428": return Constants.Sensors.RTD_50M_428;
                case "NiFe604 α518": return Constants.Sensors.RTD_NIFE604_518;
                case "Pt1 α3916": return Constants.Sensors.RTD_PT1_3916;
                case "Pt50 α3916": return Constants.Sensors.RTD_PT50_3916;
                case "Pt100 α3916": return Constants.Sensors.RTD_PT100_3916;
                case "Pt200 α3916": return Constants.Sensors.RTD_PT200_3916;
                case "Pt400 α3916": return Constants.Sensors.RTD_PT400_3916;
                case "Pt500 α3916": return Constants.Sensors.RTD_PT500_3916;
                case "Pt1000 α3916": return Constants.Sensors.RTD_PT1000_3916;
                case "Pt1 α3924": return Constants.Sensors.RTD_PT1_3924;
                case "Pt50 α3924": return Constants.Sensors.RTD_PT50_3924;
                case "Pt100 α3924": return Constants.Sensors.RTD_PT100_3924;
                case "Pt200 α3924": return Constants.Sensors.RTD_PT200_3924;
                case "Pt500 α3924": return Constants.Sensors.RTD_PT500_3924;
                case "Pt1000 α3924": return Constants.Sensors.RTD_PT1000_3924;
                // Labels ending in -06 are distinct from the plain α391 and α428 labels above and
                // return their own _06 codes.
                case "50π α391-06": return Constants.Sensors.RTD_50P_391_06;
                case "100π α391-06": return Constants.Sensors.RTD_100P_391_06;
                case "500π α391-06": return Constants.Sensors.RTD_500P_391_06;
                case "1000π α391-06": return Constants.Sensors.RTD_1000P_391_06;
                case "50M α428-06": return Constants.Sensors.RTD_50M_428_06;
                case "100M α428-06": return Constants.Sensors.RTD_100M_428_06;
                case "50M α4280": return Constants.Sensors.RTD_50M_4280;
                // These labels start with a type letter followed by two spaces. A name with a
                // single space, such as "K NiCr/NiAl", matches nothing and throws. The labels from
                // "XK (L)" on have no such prefix.
                case "B  Pt30Rh/Pt6Rh": return Constants.Sensors.TC_B;
                case "E  NiCr/CuNi": return Constants.Sensors.TC_E;
                case "J  Fe/CuNi": return Constants.Sensors.TC_J;
                case "K  NiCr/NiAl": return Constants.Sensors.TC_K;
                case "N  NiCrSi/NiSi": return Constants.Sensors.TC_N;
                case "R  Pt13Rh/Pt": return Constants.Sensors.TC_R;
                case "S  Pt10Rh/Pt": return Constants.Sensors.TC_S;
                case "T  Cu/CuNi": return Constants.Sensors.TC_T;
                case "U  Cu/CuNi T-DIN": return Constants.Sensors.TC_U;
                case "L  Fe/CuNi J-DIN": return Constants.Sensors.TC_L;
                case "C  W5Rh/W26Rh": return Constants.Sensors.TC_C;
                case "D  W3Rh/W25Rh": return Constants.Sensors.TC_D;
                case "G  W/W26Rh": return Constants.Sensors.TC_G;
                case "XK (L)": return Constants.Sensors.TC_XK;
                case "K+/Au0.07Fe": return Constants.Sensors.TC_KPLUS_AU0P07FE;
                case "Au/Pt": return Constants.Sensors.TC_AUPT;
                case "Ir40Rh/Ir": return Constants.Sensors.TC_IR40RHIR;
                case "Ni18Mo/Ni0.8Co": return Constants.Sensors.TC_NI18MONI0P8CO;
                case "Pt40Rh/Pt20Rh": return Constants.Sensors.TC_PT40RHPT20RH;
                case "Pt5Mo/Pt0.1Mo": return Constants.Sensors.TC_PT5MOPT0P1MO;
                case "Platinel II": return Constants.Sensors.TC_PLATINELII;
                case "BP (A)-1": return Constants.Sensors.TC_BP_1;
                default:
                    // Any unmatched string throws with status Cmn_e_invalidTC, whatever kind of
                    // sensor it names. Callers must catch the exception rather than test for a
                    // sentinel value.
                    throw new CommunicationException(ComStatus.Cmn_e_invalidTC);
            }
        }

        // Converts from communication library enum to application data enum.
        private static Constants.RdngAccModes GetRdngAccMode(ProcedureXmtr.CalibrationMethods cm)
        {
            // Groups the four methods in pairs: mttv and ttvv give MTTV, while mtcs and tccs give
            // MTCS. As a trace, tccs returns MTCS here and TCCS from GetPntAdvMode.
            switch (cm)
            {
            case ProcedureXmtr.CalibrationMethods.mttv: return Constants.RdngAccModes.MTTV;
            case ProcedureXmtr.CalibrationMethods.mtcs: return Constants.RdngAccModes.MTCS;
            case ProcedureXmtr.CalibrationMethods.tccs: return Constants.RdngAccModes.MTCS;
            case ProcedureXmtr.CalibrationMethods.ttvv: return Constants.RdngAccModes.MTTV;
            // Any other value throws with status Cmn_e_invalidArgument and the value's text. An
            // integer cast to the enum that has no named member yields its number as that text.
            default: throw new CommunicationException(cm.ToString(), ComStatus.Cmn_e_invalidArgument);
            }
        }

        // Converts from communication library enum to application data enum.
        private static Constants.PntAdvModes GetPntAdvMode(ProcedureXmtr.CalibrationMethods cm)
        {
            // Pairs the methods the other way: mttv and mtcs give TTVV, while tccs and ttvv give
            // TCCS. Combined with GetRdngAccMode, each of the four methods therefore maps to a
            // distinct pair. For example, mtcs gives (MTCS, TTVV) and ttvv gives (MTTV, TCCS).
            switch (cm)
            {
            case ProcedureXmtr.CalibrationMethods.mttv: return Constants.PntAdvModes.TTVV;
            case ProcedureXmtr.CalibrationMethods.mtcs: return Constants.PntAdvModes.TTVV;
            case ProcedureXmtr.CalibrationMethods.tccs: return Constants.PntAdvModes.TCCS;
            case ProcedureXmtr.CalibrationMethods.ttvv: return Constants.PntAdvModes.TCCS;
            // Unlisted values throw here too, but with status Cmn_e_userCancelledOperation. A
            // caller that branches on the status will see different codes from the two methods for
            // the same unlisted input.
            default: throw new CommunicationException(cm.ToString(), ComStatus.Cmn_e_userCancelledOperation);
            }
        }
    }
}
