/*
 * Converts instrument data from DordaLixInterface types into ValtaRa calibration procedures, and
 * turns sensor objects into the name strings used for them. ConvInstrumentToCalnProc reuses the
 * caller's procedure when its kind matches the instrument, or else creates a new one. It then
 * resolves the instrument function through GetInstrumentFunction and fills shared fields through
 * GetProcedureFields. Last, it copies the kind-specific data: loop supply settings for transmitter
 * and switch instruments, checklist groups and items, or partial weighing ranges. Any sensor code
 * or loop supply value that has no mapping stops the conversion with a CommunicationException
 * carrying ComStatus.SPSConversionNotPossible.
 */
namespace TeldaBex
{
    using ValtaRa;
    using ValleRo;
    using DordaLixInterface;
    using Constants = ValtaRa.Constants;
    using IOBlockElectrical = DordaLixInterface.IOBlockElectrical;
    using IOBlockDigital = DordaLixInterface.IOBlockDigital;
    using System;

    internal static partial class ConvertInstrument
    {
        /// <summary>
        /// Returns the name string for a sensor by its concrete type. For SensorRTD and SensorTC,
        /// the numeric Type code is looked up in a fixed table. For SensorCallendarVanDusen, the
        /// sensor's own Name is returned unchanged. Every other case throws CommunicationException
        /// with SPSConversionNotPossible. That includes a null argument, which fails all three type
        /// tests, and a known sensor type whose code is not listed.
        /// </summary>
        internal static string GetSensor(MeasSensor ms)
        {
            // The SensorRTD and SensorTC tables use separate sets of codes, and neither table
            // shares a code with the other. The codes are not contiguous, so a value that falls in
            // a gap, such as -87 for a SensorRTD, has no case and falls through to the throw.
            if (ms is SensorRTD)
            {
                switch (((SensorRTD) ms).Type)
                {
                    case -141:
                        return "100M α428-06";

                    case -140:
                        return "50M α428-06";

                    case -139:
                        return "1000π α391-06";

                    case -138:
                        return "500π α391-06";

                    case -137:
                        return "100π α391-06";

                    case -136:
                        return "50π α391-06";

                    case -135:
                        return "Pt1000 α3924";

                    case -134:
                        return "Pt500 α3924";

                    case -133:
                        return "Pt200 α3924";

                    case -132:
                        return "Pt100 α3924";

                    case -131:
                        return "Pt50 α3924";

                    case -130:
                        return "Pt1 α3924";

                    case -129:
                        return "Pt1000 α3916";

                    case -128:
                        return "Pt500 α3916";

                    case -127:
                        return "Pt400 α3916";

                    case -126:
                        return "Pt200 α3916";

                    case -125:
                        return "Pt50 α3916";

                    case -124:
                        return "Pt1 α3916";

                    case -116:
                        return "100M α428";

                    case -115:
                        return "50M α428";

                    case -114:
                        return "10M α428";

                    case -113:
                        return "1M α428";

                    case -112:
                        return "100M α426";

                    case -111:
                        return "53M α426 rp. 23";

                    case -110:
                        return "50M α426";

                    case -109:
                        return "10M α426";

                    case -108:
                        return "1M α426";

                    case -107:
                        return "Cu100 α426";

                    case -106:
                        return "Cu53 α426";

                    case -105:
                        return "Cu50 α426";

                    case -104:
                        return "Cu10 α426";

                    case -103:
                        return "Ni1000 α618";

                    case -102:
                        return "Ni120 α618";

                    case -101:
                        return "Ni100 α618";

                    case -100:
                        return "Ni50 α618";

                    case -99:
                        return "Ni1 α618";

                    case -98:
                        return "100H α617";

                    case -97:
                        return "1H α617";

                    case -96:
                        return "46π α391 rp. 21";

                    case -95:
                        return "1π α391 rp. 21";

                    case -94:
                        return "500π α391";

                    case -93:
                        return "100π α391";

                    case -92:
                        return "50π α391";

                    case -91:
                        return "10π α391";

                    case -90:
                        return "1π α391";

                    case -89:
                        return "Pt100 α391";

                    case -88:
                        return "Pt100 α375";

                    case -86:
                        return "NiFe3000 α262";

                    case -85:
                        return "NiFe1 α262";

                    case -84:
                        return "NiFe2000 α527";

                    case -83:
                        return "NiFe1000 α527";

                    case -82:
                        return "NiFe1 α527";

                    case -81:
                        return "NiFe604 α518";

                    case -80:
                        return "NiFe1 α518";

                    case -79:
                        return "Cu α426";

                    case -78:
                        return "Cu100 α427";

                    case -77:
                        return "Cu1 α427";

                    case -76:
                        return "Ni1000 α672";

                    case -75:
                        return "Ni100 α672";

                    case -74:
                        return "Ni50 α672";

                    case -73:
                        return "Ni1 α672";

                    case -70:
                        return "Pt100 α3923";

                    case -69:
                        return "Pt10 α3923";

                    case -68:
                        return "Pt1 α3923";

                    case -67:
                        return "Pt100 α389";

                    case -66:
                        return "Pt1 α389";

                    case -65:
                        return "Pt1000 α375";

                    case -64:
                        return "Pt1 α375";

                    case -63:
                        return "Pt500 α391";

                    case -62:
                        return "Pt1 α391";

                    case -61:
                        return "Pt500 α3926";

                    case -60:
                        return "Pt470 α3926";

                    case -59:
                        return "Pt200 α3926";

                    case -58:
                        return "Pt25 α3926";

                    case -57:
                        return "Pt1 α3926";

                    case -56:
                        return "Pt400 α385";

                    case -55:
                        return "Pt1 α385";

                    case -53:
                        return "Pt50 α385";

                    case -51:
                        return "Ni100 α618";

                    case -25:
                        return "50M α4280";

                    case -24:
                        return "Pt100 α3926";

                    case -23:
                        return "Pt100 α3916";

                    case -15:
                        return "Cu10 α427";

                    case -14:
                        return "Pt1000 α385";

                    case -13:
                        return "Pt500 α385";

                    case -12:
                        return "Pt200 α385";

                    case -11:
                        return "Ni120 α672";

                    case -6:
                        return "Pt100 α385";
                }
                // Reached only when the SensorRTD code matched no case. Returning a default name
                // here instead of throwing would pass an unknown sensor on to later steps without
                // any sign of the problem.
                throw new CommunicationException(ComStatus.SPSConversionNotPossible);
            }
            // Tested only after the SensorRTD branch, which either returns or throws, so an object
            // never reaches both tables.
            if (ms is SensorTC)
            {
                // Each case returns its string as written, including the double spaces inside some
                // names. Callers that compare these strings need the exact spacing.
                switch (((SensorTC) ms).Type)
                {
                    case -123:
                        return "Platinel II";

                    case -122:
                        return "Pt5Mo/Pt0.1Mo";

                    case -121:
                        return "Pt40Rh/Pt20Rh";

                    case -120:
                        return "Ni18Mo/Ni0.8Co";

                    case -119:
                        return "Ir40Rh/Ir";

                    case -118:
                        return "Au/Pt";

                    case -117:
                        return "K+/Au0.07Fe";

                    case -87:
                        return "G  W/W26Rh";

                    case -50:
                        return "D  W3Rh/W25Rh";

                    case -36:
                        return "BP (A)-1";

                    case -27:
                        return "XK (L)";

                    case -19:
                        return "U  Cu/CuNi T-DIN";

                    case -18:
                        return "L  Fe/CuNi J-DIN";

                    case -17:
                        return "C  W5Rh/W26Rh";

                    case -9:
                        return "T  Cu/CuNi";

                    case -8:
                        return "S  Pt10Rh/Pt";

                    case -7:
                        return "R  Pt13Rh/Pt";

                    case -5:
                        return "N  NiCrSi/NiSi";

                    case -4:
                        return "K  NiCr/NiAl";

                    case -3:
                        return "J  Fe/CuNi";

                    case -2:
                        return "E  NiCr/CuNi";

                    case -1:
                        return "B  Pt30Rh/Pt6Rh";
                }
                // Same outcome as the SensorRTD branch: a SensorTC code without a case becomes a
                // conversion failure, not a default name.
                throw new CommunicationException(ComStatus.SPSConversionNotPossible);
            }
            // Any object that is neither SensorRTD, SensorTC nor SensorCallendarVanDusen ends
            // here, and so does a null ms.
            if (!(ms is SensorCallendarVanDusen))
            {
                throw new CommunicationException(ComStatus.SPSConversionNotPossible);
            }
            // No lookup is done for this type. The stored Name is returned as it is, and it may be
            // null or empty if the sensor holds such a value.
            return ((SensorCallendarVanDusen) ms).Name;
        }

        /// <summary>
        /// Builds or updates the procedure for instr and returns it. If calnProc is reused, the
        /// returned object is calnProc itself, and it has been changed in place. Order matters: the
        /// procedure object is chosen first, then its InstruFunction is resolved, then
        /// GetProcedureFields and the kind-specific copying run. If a later step throws, a reused
        /// calnProc may already hold the new InstruFunction and procedure fields.
        /// </summary>
        internal static CalnProcedure ConvInstrumentToCalnProc(DordaLixInterface.Instrument instr, IInstrumentServices instrumentServices, CalnProcedure calnProc)
        {
            // The procedure that is filled and returned.
            CalnProcedure cpmain;
            // The starting function handed to GetInstrumentFunction. It stays null when calnProc
            // is null or has no InstruFunction.
            InstrumentFunction instruFunction = null;
            // calnProc is reused only when its procedure class matches the instrument class. The
            // pairs are Xmtr with Xmtr, Switch with Switch, Scale with Weighing, and CheckList
            // with CheckList. In that case its existing InstruFunction object is passed on as it
            // is. A mismatch, for example a CalnProcedureSwitch supplied for an InstrumentXmtr,
            // makes the code fall through to create a new procedure of the right class.
            if ((calnProc != null) && (((((calnProc is CalnProcedureXmtr) && (instr is InstrumentXmtr)) || ((calnProc is CalnProcedureSwitch) && (instr is InstrumentSwitch))) || ((calnProc is CalnProcedureScale) && (instr is InstrumentWeighing))) || ((calnProc is CalnProcedureCheckList) && (instr is InstrumentCheckList))))
            {
                cpmain = calnProc;
                if (calnProc.InstruFunction != null)
                {
                    instruFunction = calnProc.InstruFunction;
                }
            }
            else if (instr is InstrumentXmtr)
            {
                cpmain = new CalnProcedureXmtr();
            }
            else if (instr is InstrumentWeighing)
            {
                cpmain = new CalnProcedureScale();
            }
            else if (instr is InstrumentCheckList)
            {
                cpmain = new CalnProcedureCheckList();
            }
            else
            {
                // Any instrument that is not InstrumentXmtr, InstrumentWeighing or
                // InstrumentCheckList gets a switch procedure. This includes InstrumentSwitch and
                // any other Instrument subclass.
                cpmain = new CalnProcedureSwitch();
            }
            // This is true only when calnProc was not reused but still had an InstruFunction. Only
            // Abbrn and PositionWorkorder are carried over into a fresh object, so none of the
            // other function data from a procedure of the wrong kind is passed on. When calnProc
            // was reused, instruFunction already equals calnProc.InstruFunction and this block is
            // skipped.
            if (((instruFunction == null) && (calnProc != null)) && (calnProc.InstruFunction != null))
            {
                instruFunction = new InstrumentFunction { 
                    Abbrn = calnProc.InstruFunction.Abbrn,
                    PositionWorkorder = calnProc.InstruFunction.PositionWorkorder
                };
            }
            // GetInstrumentFunction gets the partly prepared function, which may be null, and its
            // result replaces cpmain.InstruFunction in every case, even on a reused procedure.
            cpmain.InstruFunction = GetInstrumentFunction(instr, instrumentServices, instruFunction);
            // If the resolved function has no AppSettings, those from the caller's procedure are
            // kept. This happens even when calnProc was of the wrong kind, because only the
            // function object is checked here.
            if (((cpmain.InstruFunction != null) && (cpmain.InstruFunction.AppSettings == null)) && ((calnProc != null) && (calnProc.InstruFunction != null)))
            {
                cpmain.InstruFunction.AppSettings = calnProc.InstruFunction.AppSettings;
            }
            // The branches are checked in order: transmitter, switch, any type other than weighing
            // (which only acts for checklists), and finally weighing. An instrument that is none
            // of these four gets a switch procedure from above, but no procedure fields or loop
            // supply settings are copied for it.
            if (instr is InstrumentXmtr)
            {
                // GetProcedureFields runs before the loop supply mapping. This lets the
                // instrument's own input and output blocks override whatever loop supply values it
                // or a reused procedure set.
                GetProcedureFields(instrumentServices, cpmain, (instr as InstrumentXmtr).CalibrationProcedure);
                // These locals start from the current procedure values and are written back only
                // at the end. If no block below applies, the values stay unchanged. If a mapping
                // throws, cpmain's loop supply fields are not touched.
                Constants.LoopSupplys loopSupplyInput = cpmain.LoopSupplyInput;
                Constants.LoopSupplys loopSupply = cpmain.LoopSupply;
                // Only an electrical input whose unit symbol UnitIsCurrent accepts, and whose
                // IOMethod is not NotUsed, sets the input loop supply. For example, an electrical
                // input with a non-current unit leaves loopSupplyInput as GetProcedureFields left
                // it.
                if (((instr as InstrumentXmtr).Input is IOBlockElectrical) && UnitIsCurrent((instr as InstrumentXmtr).Input.Unit.Symbol))
                {
                    IOBlockElectrical electrical = (instr as InstrumentXmtr).Input as IOBlockElectrical;
                    // A NotUsed electrical input keeps the existing value, even if its LoopSupply
                    // field holds something.
                    if (electrical.IOMethod != IOMethods.NotUsed)
                    {
                        if (electrical.LoopSupply == LoopSupplys.External)
                        {
                            loopSupplyInput = Constants.LoopSupplys.External;
                        }
                        else if (electrical.LoopSupply == LoopSupplys.External_HighPowered)
                        {
                            loopSupplyInput = Constants.LoopSupplys.External_HighPowered;
                        }
                        else if (electrical.LoopSupply == LoopSupplys.External_Ripple)
                        {
                            loopSupplyInput = Constants.LoopSupplys.External_Ripple;
                        }
                        else if (electrical.LoopSupply == LoopSupplys.Internal)
                        {
                            loopSupplyInput = Constants.LoopSupplys.Internal;
                        }
                        else
                        {
                            // The five known LoopSupplys values map one to one onto
                            // Constants.LoopSupplys by name. Any other value is not converted and
                            // stops the whole conversion.
                            if (electrical.LoopSupply != LoopSupplys.Internal_SenseWire)
                            {
                                throw new CommunicationException(electrical.LoopSupply.ToString(), ComStatus.SPSConversionNotPossible);
                            }
                            loopSupplyInput = Constants.LoopSupplys.Internal_SenseWire;
                        }
                    }
                }
                // Unlike the electrical case, a digital input is mapped without checking its unit
                // or IOMethod. Because this is a separate if, a match here would overwrite a value
                // set by the electrical block above.
                if ((instr as InstrumentXmtr).Input is IOBlockDigital)
                {
                    IOBlockDigital digital = (instr as InstrumentXmtr).Input as IOBlockDigital;
                    if (digital.LoopSupply == LoopSupplys.External)
                    {
                        loopSupplyInput = Constants.LoopSupplys.External;
                    }
                    else if (digital.LoopSupply == LoopSupplys.External_HighPowered)
                    {
                        loopSupplyInput = Constants.LoopSupplys.External_HighPowered;
                    }
                    else if (digital.LoopSupply == LoopSupplys.External_Ripple)
                    {
                        loopSupplyInput = Constants.LoopSupplys.External_Ripple;
                    }
                    else if (digital.LoopSupply == LoopSupplys.Internal)
                    {
                        loopSupplyInput = Constants.LoopSupplys.Internal;
                    }
                    else
                    {
                        if (digital.LoopSupply != LoopSupplys.Internal_SenseWire)
                        {
                            throw new CommunicationException((instr as InstrumentXmtr).Input.ToString(), ComStatus.SPSConversionNotPossible);
                        }
                        loopSupplyInput = Constants.LoopSupplys.Internal_SenseWire;
                    }
                }
                // This does the same work for the output side, filling loopSupply instead of
                // loopSupplyInput, with the same unit and NotUsed conditions.
                if (((instr as InstrumentXmtr).Output is IOBlockElectrical) && UnitIsCurrent((instr as InstrumentXmtr).Output.Unit.Symbol))
                {
                    IOBlockElectrical outputElectrical = (instr as InstrumentXmtr).Output as IOBlockElectrical;
                    if (outputElectrical.IOMethod != IOMethods.NotUsed)
                    {
                        if (outputElectrical.LoopSupply == LoopSupplys.External)
                        {
                            loopSupply = Constants.LoopSupplys.External;
                        }
                        else if (outputElectrical.LoopSupply == LoopSupplys.External_HighPowered)
                        {
                            loopSupply = Constants.LoopSupplys.External_HighPowered;
                        }
                        else if (outputElectrical.LoopSupply == LoopSupplys.External_Ripple)
                        {
                            loopSupply = Constants.LoopSupplys.External_Ripple;
                        }
                        else if (outputElectrical.LoopSupply == LoopSupplys.Internal)
                        {
                            loopSupply = Constants.LoopSupplys.Internal;
                        }
                        else
                        {
                            if (outputElectrical.LoopSupply != LoopSupplys.Internal_SenseWire)
                            {
                                throw new CommunicationException(outputElectrical.LoopSupply.ToString(), ComStatus.SPSConversionNotPossible);
                            }
                            loopSupply = Constants.LoopSupplys.Internal_SenseWire;
                        }
                    }
                }
                // A digital output always maps its LoopSupply. Values outside the five known ones
                // throw.
                if ((instr as InstrumentXmtr).Output is IOBlockDigital)
                {
                    IOBlockDigital outputDigital = (instr as InstrumentXmtr).Output as IOBlockDigital;
                    if (outputDigital.LoopSupply == LoopSupplys.External)
                    {
                        loopSupply = Constants.LoopSupplys.External;
                    }
                    else if (outputDigital.LoopSupply == LoopSupplys.External_HighPowered)
                    {
                        loopSupply = Constants.LoopSupplys.External_HighPowered;
                    }
                    else if (outputDigital.LoopSupply == LoopSupplys.External_Ripple)
                    {
                        loopSupply = Constants.LoopSupplys.External_Ripple;
                    }
                    else if (outputDigital.LoopSupply == LoopSupplys.Internal)
                    {
                        loopSupply = Constants.LoopSupplys.Internal;
                    }
                    else
                    {
                        if (outputDigital.LoopSupply != LoopSupplys.Internal_SenseWire)
                        {
                            throw new CommunicationException((instr as InstrumentXmtr).Input.ToString(), ComStatus.SPSConversionNotPossible);
                        }
                        loopSupply = Constants.LoopSupplys.Internal_SenseWire;
                    }
                }
                // The results are written back only after both input and output have mapped
                // without error.
                cpmain.LoopSupplyInput = loopSupplyInput;
                cpmain.LoopSupply = loopSupply;
            }
            else if (instr is InstrumentSwitch)
            {
                // The switch path maps only the input side, and it writes straight into cpmain
                // instead of using locals. cpmain.LoopSupply keeps whatever GetProcedureFields
                // set.
                GetProcedureFields(instrumentServices, cpmain, (instr as InstrumentSwitch).CalibrationProcedure);
                // The conditions match the transmitter input: the input must be electrical, use a
                // current unit, and not be NotUsed.
                if (((instr as InstrumentSwitch).Input is IOBlockElectrical) && UnitIsCurrent((instr as InstrumentSwitch).Input.Unit.Symbol))
                {
                    IOBlockElectrical electrical = (instr as InstrumentSwitch).Input as IOBlockElectrical;
                    if (electrical.IOMethod != IOMethods.NotUsed)
                    {
                        if (electrical.LoopSupply == LoopSupplys.External)
                        {
                            cpmain.LoopSupplyInput = Constants.LoopSupplys.External;
                        }
                        else if (electrical.LoopSupply == LoopSupplys.External_HighPowered)
                        {
                            cpmain.LoopSupplyInput = Constants.LoopSupplys.External_HighPowered;
                        }
                        else if (electrical.LoopSupply == LoopSupplys.External_Ripple)
                        {
                            cpmain.LoopSupplyInput = Constants.LoopSupplys.External_Ripple;
                        }
                        else if (electrical.LoopSupply == LoopSupplys.Internal)
                        {
                            cpmain.LoopSupplyInput = Constants.LoopSupplys.Internal;
                        }
                        else
                        {
                            if (electrical.LoopSupply != LoopSupplys.Internal_SenseWire)
                            {
                                throw new CommunicationException((instr as InstrumentSwitch).Input.ToString(), ComStatus.SPSConversionNotPossible);
                            }
                            cpmain.LoopSupplyInput = Constants.LoopSupplys.Internal_SenseWire;
                        }
                    }
                }
                // A digital input on a switch is mapped with no unit or IOMethod check. An unknown
                // LoopSupply throws after any earlier assignments to cpmain have already been
                // made.
                if ((instr as InstrumentSwitch).Input is IOBlockDigital)
                {
                    IOBlockDigital digital = (instr as InstrumentSwitch).Input as IOBlockDigital;
                    if (digital.LoopSupply == LoopSupplys.External)
                    {
                        cpmain.LoopSupplyInput = Constants.LoopSupplys.External;
                    }
                    else if (digital.LoopSupply == LoopSupplys.External_HighPowered)
                    {
                        cpmain.LoopSupplyInput = Constants.LoopSupplys.External_HighPowered;
                    }
                    else if (digital.LoopSupply == LoopSupplys.External_Ripple)
                    {
                        cpmain.LoopSupplyInput = Constants.LoopSupplys.External_Ripple;
                    }
                    else if (digital.LoopSupply == LoopSupplys.Internal)
                    {
                        cpmain.LoopSupplyInput = Constants.LoopSupplys.Internal;
                    }
                    else
                    {
                        if (digital.LoopSupply != LoopSupplys.Internal_SenseWire)
                        {
                            throw new CommunicationException((instr as InstrumentSwitch).Input.ToString(), ComStatus.SPSConversionNotPossible);
                        }
                        cpmain.LoopSupplyInput = Constants.LoopSupplys.Internal_SenseWire;
                    }
                }
            }
            else if (!(instr is InstrumentWeighing))
            {
                // Inside the non-weighing branch, only checklist instruments do any work. Other
                // instrument types return the switch procedure with just its InstruFunction set.
                if (instr is InstrumentCheckList)
                {
                    // The description and the results-note setting come straight from the
                    // instrument's procedure. The RequireResultNote conversion is a numeric cast,
                    // so the two enums must use the same underlying values for the same meanings.
                    GetProcedureFields(instrumentServices, cpmain, (instr as InstrumentCheckList).CalibrationProcedure);
                    (cpmain as CalnProcedureCheckList).CheckListDescription = (instr as InstrumentCheckList).CalibrationProcedure.Description;
                    (cpmain as CalnProcedureCheckList).RequireResultNote = (ValtaRa.Constants.RequireResultNote)((instr as InstrumentCheckList).CalibrationProcedure.RequireResultsNote);
                    (cpmain as CalnProcedureCheckList).CheckListGroups.Clear();
                    // The existing groups are cleared first, so a reused checklist procedure ends
                    // up with exactly the instrument's groups and no duplicates. Each group and
                    // item is copied into a new ValtaRa object, and the source objects are not
                    // shared.
                    foreach (DordaLixInterface.CheckListGroup group in (instr as InstrumentCheckList).CalibrationProcedure.CheckListGroups)
                    {
                        // Index comes from IndexOf, which gives the first position of that group
                        // in the source list. For distinct groups this is their order. For
                        // example, the third group gets Index 2.
                        ValtaRa.CheckListGroup checkListGroup = new ValtaRa.CheckListGroup {
                            Name = group.Name,
                            CheckListItems = new System.Collections.Generic.List<ValtaRa.CheckListItem>(),
                            Index = (instr as InstrumentCheckList).CalibrationProcedure.CheckListGroups.IndexOf(group)
                        };
                        // The items are rebuilt in source order. Each Index is the item's first
                        // position within its own group's list, so the numbering starts again at 0
                        // in every group.
                        foreach (DordaLixInterface.CheckListItem sourceItem in group.CheckListItems)
                        {
                            ValtaRa.CheckListItem checkListItem = new ValtaRa.CheckListItem {
                                ID = sourceItem.Id,
                                Description = sourceItem.Description,
                                Index = group.CheckListItems.IndexOf(sourceItem)
                            };
                            checkListGroup.CheckListItems.Add(checkListItem);
                        }
                        (cpmain as CalnProcedureCheckList).CheckListGroups.Add(checkListGroup);
                    }
                }
            }
            else
            {
                // Any ScaleInstrument already present on a reused function is replaced by a fresh
                // one before the ranges are copied.
                cpmain.InstruFunction.ScaleInstrument = new ScaleInstrument();
                // When PartialWeighingRanges is null, nothing is assigned, so ScaleDivisions and
                // all division fields keep the values of a new ScaleInstrument.
                if ((instr as InstrumentWeighing).PartialWeighingRanges != null)
                {
                    // ScaleDivisions stores the full count, but only the first four ranges have
                    // slots. A list of five ranges gives ScaleDivisions 5, and the fifth range is
                    // not copied.
                    cpmain.InstruFunction.ScaleInstrument.ScaleDivisions = (instr as InstrumentWeighing).PartialWeighingRanges.Count;
                    // Each of the four slots is filled from its range if that range exists, and is
                    // set to NaN if it does not. For example, two ranges fill slots 1 and 2 and
                    // set slots 3 and 4 to NaN.
                    if ((instr as InstrumentWeighing).PartialWeighingRanges.Count > 0)
                    {
                        cpmain.InstruFunction.ScaleInstrument.VerificationScaleDivision1 = (instr as InstrumentWeighing).PartialWeighingRanges[0].VerificationScaleDivision;
                        cpmain.InstruFunction.ScaleInstrument.ActualScaleDivision1 = (instr as InstrumentWeighing).PartialWeighingRanges[0].ActualScaleDivision;
                        cpmain.InstruFunction.ScaleInstrument.ScaleDivision1Range0 = (instr as InstrumentWeighing).PartialWeighingRanges[0].ScaleDivisionRange;
                    }
                    else
                    {
                        cpmain.InstruFunction.ScaleInstrument.VerificationScaleDivision1 = double.NaN;
                        cpmain.InstruFunction.ScaleInstrument.ActualScaleDivision1 = double.NaN;
                        cpmain.InstruFunction.ScaleInstrument.ScaleDivision1Range0 = double.NaN;
                    }
                    if ((instr as InstrumentWeighing).PartialWeighingRanges.Count > 1)
                    {
                        cpmain.InstruFunction.ScaleInstrument.VerificationScaleDivision2 = (instr as InstrumentWeighing).PartialWeighingRanges[1].VerificationScaleDivision;
                        cpmain.InstruFunction.ScaleInstrument.ActualScaleDivision2 = (instr as InstrumentWeighing).PartialWeighingRanges[1].ActualScaleDivision;
                        cpmain.InstruFunction.ScaleInstrument.ScaleDivision2Range0 = (instr as InstrumentWeighing).PartialWeighingRanges[1].ScaleDivisionRange;
                    }
                    else
                    {
                        cpmain.InstruFunction.ScaleInstrument.VerificationScaleDivision2 = double.NaN;
                        cpmain.InstruFunction.ScaleInstrument.ActualScaleDivision2 = double.NaN;
                        cpmain.InstruFunction.ScaleInstrument.ScaleDivision2Range0 = double.NaN;
                    }
                    if ((instr as InstrumentWeighing).PartialWeighingRanges.Count > 2)
                    {
                        cpmain.InstruFunction.ScaleInstrument.VerificationScaleDivision3 = (instr as InstrumentWeighing).PartialWeighingRanges[2].VerificationScaleDivision;
                        cpmain.InstruFunction.ScaleInstrument.ActualScaleDivision3 = (instr as InstrumentWeighing).PartialWeighingRanges[2].ActualScaleDivision;
                        cpmain.InstruFunction.ScaleInstrument.ScaleDivision3Range0 = (instr as InstrumentWeighing).PartialWeighingRanges[2].ScaleDivisionRange;
                    }
                    else
                    {
                        cpmain.InstruFunction.ScaleInstrument.VerificationScaleDivision3 = double.NaN;
                        cpmain.InstruFunction.ScaleInstrument.ActualScaleDivision3 = double.NaN;
                        cpmain.InstruFunction.ScaleInstrument.ScaleDivision3Range0 = double.NaN;
                    }
                    // The fourth slot is the last one. Ranges at index 4 and beyond are counted
                    // above but never stored.
                    if ((instr as InstrumentWeighing).PartialWeighingRanges.Count > 3)
                    {
                        cpmain.InstruFunction.ScaleInstrument.VerificationScaleDivision4 = (instr as InstrumentWeighing).PartialWeighingRanges[3].VerificationScaleDivision;
                        cpmain.InstruFunction.ScaleInstrument.ActualScaleDivision4 = (instr as InstrumentWeighing).PartialWeighingRanges[3].ActualScaleDivision;
                        cpmain.InstruFunction.ScaleInstrument.ScaleDivision4Range0 = (instr as InstrumentWeighing).PartialWeighingRanges[3].ScaleDivisionRange;
                    }
                    else
                    {
                        cpmain.InstruFunction.ScaleInstrument.VerificationScaleDivision4 = double.NaN;
                        cpmain.InstruFunction.ScaleInstrument.ActualScaleDivision4 = double.NaN;
                        cpmain.InstruFunction.ScaleInstrument.ScaleDivision4Range0 = double.NaN;
                    }
                }
                // On the weighing path, GetProcedureFields runs after the scale data has been
                // built, unlike the other kinds where it runs first.
                GetProcedureFields(instrumentServices, cpmain, (instr as InstrumentWeighing).CalibrationProcedure);
            }
            // The result is either calnProc, reused and updated, or a new procedure of the class
            // that matches the instrument.
            return cpmain;
        }
    }
}
