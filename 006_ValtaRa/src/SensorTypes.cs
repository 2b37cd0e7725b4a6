/*
 * Holds one fixed table of sensor definitions, listing resistance types and then thermocouple
 * types, and answers lookups by numeric code or by name. Both lookups scan the table from the
 * start and return the first match; when nothing matches they throw an EDorvelin carrying
 * SensorNotSupported. Instances add only an indexer, a count and enumeration, all over the same
 * static table, so every instance sees identical contents and order.
 */
using System;
using System.Collections;

using ValtaRa.Constants;
using ValtaRa.Exceptions;

namespace ValtaRa
{
    /// <summary>
    /// Implements only the non-generic IEnumerable, so foreach yields object unless the loop
    /// variable is typed as SensorStruct.
    /// </summary>
    [Serializable]
    public class SensorTypes : IEnumerable
    {
        #region sensors
        /// <summary>
        /// Shared by all instances and always scanned in order, so position matters: the first
        /// entry with a given code or name is the one returned. Code -6 appears twice, once in the
        /// resistance list and once as the last entry. Get(-6) therefore returns the earlier entry.
        /// The last entry can be reached only through its "PT100" text, which no other entry has,
        /// because its other name text also belongs to the earlier -6 entry, which is found first.
        /// One resistance entry uses int.MaxValue as its code.
        /// </summary>
        private static SensorStruct[] SensorNames = new SensorStruct[]
        {
            #region RTD LIST

			new SensorStruct(-55, SensorFamilies.RTD, "PT1 (385)",  "Pt α385"),
            new SensorStruct(-53, SensorFamilies.RTD, "PT50 (385)",  "Pt50 α385"),
            new SensorStruct(-6,  SensorFamilies.RTD, "PT100 (385)", "Pt100 α385"),
            new SensorStruct(-12, SensorFamilies.RTD, "PT200 (385)", "Pt200 α385"),
            new SensorStruct(-56, SensorFamilies.RTD, "PT400 (385)", "Pt400 α385"),
            new SensorStruct(-13, SensorFamilies.RTD, "PT500 (385)", "Pt500 α385"),
            new SensorStruct(-14, SensorFamilies.RTD, "PT1000 (385)",  "Pt1000 α385"),          
               
            new SensorStruct(-57, SensorFamilies.RTD, "PT1 (3926)", "Pt α3926"),
            new SensorStruct(-58, SensorFamilies.RTD, "PT25 (3926)",  "Pt25 α3926"),
            new SensorStruct(-24, SensorFamilies.RTD, "PT100 (3926)", "Pt100 α3926"),
            new SensorStruct(-59, SensorFamilies.RTD, "PT200 (3926)", "Pt200 α3926"),
            new SensorStruct(-60, SensorFamilies.RTD, "PT470 (3926)", "Pt470 α3926"),
            new SensorStruct(-61, SensorFamilies.RTD, "PT500 (3926)", "Pt500 α3926"),

            new SensorStruct(-62, SensorFamilies.RTD, "PT1 (391)",  "Pt α391"),
            new SensorStruct(-89, SensorFamilies.RTD, "PT100 (391)", "Pt100 α391 "),
            new SensorStruct(-63, SensorFamilies.RTD, "PT500 (391)",  "Pt500 α391"),
                
            new SensorStruct(-64, SensorFamilies.RTD, "PT1 (375)", "Pt α375"),
            new SensorStruct(-88, SensorFamilies.RTD, "PT100 (375)", "Pt100 α375"),
            new SensorStruct(-65, SensorFamilies.RTD, "PT1000 (375)", "Pt1000 α375"),
           
            new SensorStruct(-66, SensorFamilies.RTD, "PT1 (389)", "Pt α389"),             
            new SensorStruct(-67, SensorFamilies.RTD, "PT100 (389)", "Pt100 α389"),
            
            new SensorStruct(-68, SensorFamilies.RTD, "PT1 (3923)", "Pt α3923"),
            new SensorStruct(-69, SensorFamilies.RTD, "PT10 (3923)", "Pt10 α3923"),
            new SensorStruct(-70, SensorFamilies.RTD, "PT100 (3923)", "Pt100 α3923"),

            new SensorStruct(-90, SensorFamilies.RTD, "PT1P (391)", "П α391"), 
            new SensorStruct(-91, SensorFamilies.RTD, "PT10P (391)", "10П α391"),             
            new SensorStruct(-92, SensorFamilies.RTD, "50P (391)", "50П α391"),
                
            new SensorStruct(-93, SensorFamilies.RTD, "100P (391)", "100П α391"),
            new SensorStruct(-94, SensorFamilies.RTD, "PT500P (391)", "500П α391"),  
            new SensorStruct(-95, SensorFamilies.RTD, "PT1PRP21 (391)", "П α391 rp.21"),
            new SensorStruct(-96, SensorFamilies.RTD, "PT46PRP21 (391)", "46П α391 rp.21"),

            new SensorStruct(-97, SensorFamilies.RTD, "NI1H (617)", "H α617"),
            new SensorStruct(-98, SensorFamilies.RTD, "NI100H (617)", "100H α617"),
                
            new SensorStruct(-99, SensorFamilies.RTD, "NI1 (618)", "Ni α618"),
            new SensorStruct(-100, SensorFamilies.RTD, "NI50 (618)", "Ni50 α618"),
            new SensorStruct(-101, SensorFamilies.RTD, "NI100 (618)", "Ni100 α618"),
            new SensorStruct(-102, SensorFamilies.RTD, "NI120 (618)", "Ni120 α618"),
            new SensorStruct(-103, SensorFamilies.RTD, "NI1000 (618)", "Ni1000 α618"),
            
            new SensorStruct(-73, SensorFamilies.RTD, "NI1 (672)",  "Ni α672"),
            new SensorStruct(-74, SensorFamilies.RTD, "NI50 (672)",  "Ni50 α672"),
            new SensorStruct(-75, SensorFamilies.RTD, "NI100 (672)", "Ni100 α672"),
            new SensorStruct(-11, SensorFamilies.RTD, "NI120 (672)", "Ni120 α672"),
            new SensorStruct(-76, SensorFamilies.RTD, "NI1000 (672)", "Ni1000 α672"),
                      
            new SensorStruct(-77, SensorFamilies.RTD, "CU1 (427)", "Cu α427"),
            new SensorStruct(-15, SensorFamilies.RTD, "CU10 (427)", "Cu10 α427"),
            new SensorStruct(-78, SensorFamilies.RTD, "CU100 (427)", "Cu100 α427"),
            
            new SensorStruct(-79, SensorFamilies.RTD, "CU1 (426)", "Cu α426"),
            new SensorStruct(-104, SensorFamilies.RTD, "CU10 (426)", "Cu10 α426"),
            new SensorStruct(-105, SensorFamilies.RTD, "CU50 (426)", "Cu50 α426"),
            new SensorStruct(-106, SensorFamilies.RTD, "CU53 (426)", "Cu53 α426"),
            new SensorStruct(-107, SensorFamilies.RTD, "CU100 (426)", "Cu100 α426"),
            new SensorStruct(-108, SensorFamilies.RTD, "CU1M (426)", "M α426"),
            new SensorStruct(-109, SensorFamilies.RTD, "CU10M (426)", "10M α426"),
            new SensorStruct(-110, SensorFamilies.RTD, "CU50M (426)", "50M α426"),
            new SensorStruct(-111, SensorFamilies.RTD, "CU53M (426)", "53M α426"),
            new SensorStruct(-112, SensorFamilies.RTD, "CU100M (426)", "100M α426"),
            
            new SensorStruct(-113, SensorFamilies.RTD, "CU1M (428)", "M α428"),
            new SensorStruct(-114, SensorFamilies.RTD, "CU10M (428)", "10M α428"),
            new SensorStruct(-115, SensorFamilies.RTD, "50M (428)", "50M α428"),
            new SensorStruct(-116, SensorFamilies.RTD, "100M (428)", "100M α428"),
            
            new SensorStruct(-80, SensorFamilies.RTD, "NIFE1 (518)", "NiFe α518"),
            new SensorStruct(-81, SensorFamilies.RTD, "NIFE604 (518)", "NiFe604 α518"),

            new SensorStruct(-82, SensorFamilies.RTD, "NIFE1 (527)", "NiFe α527"),
            new SensorStruct(-83, SensorFamilies.RTD, "NIFE1000 (527)", "NiFe1000 α527"),
            new SensorStruct(-84, SensorFamilies.RTD, "NIFE2000 (527)", "NiFe2000 α527"),
            
            new SensorStruct(-85, SensorFamilies.RTD, "NIFE1 (262)", "NiFe α262"),
            new SensorStruct(-86, SensorFamilies.RTD, "NIFE3000 (262)", "NiFe3000 α262"),

            new SensorStruct(-20, SensorFamilies.RTD, "46P (391)", "PT-46"), 
            new SensorStruct(-32, SensorFamilies.RTD, "Cu10/1", "CU10/1"), 
            new SensorStruct(int.MaxValue, SensorFamilies.RTD, "D100 (3916)", "JPT100"),
            new SensorStruct(-22, SensorFamilies.RTD, "NI-A", "NI-A"),

            new SensorStruct(-136, SensorFamilies.RTD, "PT50P (39106)", "50П (391)-06"), 
            new SensorStruct(-137, SensorFamilies.RTD, "PT100P (39106)", "100П (391)-06"), 
            new SensorStruct(-138, SensorFamilies.RTD, "PT500P (39106)", "500П (391)-06"), 
            new SensorStruct(-139, SensorFamilies.RTD, "PT1000P (39106)", "1000П (391)-06"),
            new SensorStruct(-140, SensorFamilies.RTD, "CU50M (42806)", "50M (428)-06"),
            new SensorStruct(-141, SensorFamilies.RTD, "CU100M (42806)", "100M (428)-06"),
			
			#endregion  
		
			#region TC Types

				new SensorStruct(-1, SensorFamilies.TC, "B", "B Pt30Rh/Pt6Rh"),
	            new SensorStruct(-2, SensorFamilies.TC, "E", "E NiCr/CuNi"),
	            new SensorStruct(-3, SensorFamilies.TC, "J", "J Fe/CuNi"),
	            new SensorStruct(-4, SensorFamilies.TC, "K", "K NiCr/NiAl"),
	            new SensorStruct(-5, SensorFamilies.TC, "N", "N NiCrSi/NiSi"),
	            new SensorStruct(-7, SensorFamilies.TC, "R", "R Pt13Rh/Pt"),
	            new SensorStruct(-8, SensorFamilies.TC, "S", "S Pt10Rh/Pt"),
	            new SensorStruct(-9, SensorFamilies.TC, "T", "T Cu/CuNi"),
	            new SensorStruct(-19, SensorFamilies.TC, "U", "U Cu/CuNi T-DIN"),
	            new SensorStruct(-18, SensorFamilies.TC, "L", "L Fe/CuNi J-DIN"),
	            new SensorStruct(-17, SensorFamilies.TC, "C", "C W5Rh/W26Rh"),
	            new SensorStruct(-50, SensorFamilies.TC, "D", "D W3Rh/W25Rh"),            
	            new SensorStruct(-87, SensorFamilies.TC, "G", "G W/W26Rh"),
	            new SensorStruct(-117, SensorFamilies.TC, "KPLUS_AU0P07FE", "K+/Au0.07Fe"),
	            new SensorStruct(-118, SensorFamilies.TC, "AUPT", "Au/Pt"),
	            new SensorStruct(-119, SensorFamilies.TC, "IR40RHIR", "Ir40Rh/Ir"),
	            new SensorStruct(-120, SensorFamilies.TC, "NI18MONI0P8CO", "Ni18Mo/Ni0.8Co"),
	            new SensorStruct(-121, SensorFamilies.TC, "PT40RHPT20RH", "Pt40Rh/Pt20Rh"),
	            new SensorStruct(-122, SensorFamilies.TC, "PT5MOPT0P1MO", "Pt5Mo/Pt0.1Mo"),
	            new SensorStruct(-123, SensorFamilies.TC, "PLATINELII", "Platinel II"),
	            new SensorStruct(-36, SensorFamilies.TC, "BP (A)-1", "BP (A)-1"),
	            new SensorStruct(-27, SensorFamilies.TC, "XK (L)", "XK (L)"),
	            new SensorStruct(-28, SensorFamilies.TC, "NiMoNiCo", "NiMoNiCo"),
	            new SensorStruct(-35, SensorFamilies.TC, "PallaPlt", "PallaPlt"),
	
			#endregion TC Types
                 
			new SensorStruct(-6, SensorFamilies.RTD, "PT100",  "Pt100 α385"),
        };
        #endregion

        /// <summary>
        /// Performs a linear scan comparing Code. For example, Get(-4) returns the entry named K,
        /// and Get(-6) returns the first of the two -6 entries.
        /// </summary>
        public static SensorStruct Get(int type)
        {
            foreach (SensorStruct st in SensorNames)
            {
                if (st.Code == type)
                    return st;
            }
            // Any code missing from the table lands here. This includes int.MinValue, which
            // MeasSensor's parameterless constructor uses as its type.
            throw new EDorvelin(ErrCodes.SensorNotSupported, "Sensor type: " + type);
        }

        /// <summary>
        /// Searches the whole table by CalibIntName before trying CalibratorName. If a text is one
        /// entry's CalibIntName and another entry's CalibratorName, the CalibIntName holder is
        /// returned even if it comes later in the table.
        /// </summary>
        public static SensorStruct Get(string name)
        {
            foreach (SensorStruct st in SensorNames)
            {
                // Uses ordinal, case-sensitive string equality, so "pt100" does not match "PT100",
                // and any trailing space counts as part of the name.
                if (st.CalibIntName == name)
                    return st;
            }
            foreach (SensorStruct st in SensorNames)
            {
                // Runs only when no entry's CalibIntName matched; again the first entry in table
                // order wins.
                if (st.CalibratorName == name)
                    return st;
            }
            // The message includes the requested name, so an unmatched text shows exactly as it
            // was passed in.
            throw new EDorvelin(ErrCodes.SensorNotSupported, "Sensor name: " + name);
        }

        /// <summary>
        /// Indexes in table order, from 0 to Count - 1. Any other index throws the array's
        /// IndexOutOfRangeException.
        /// </summary>
        public SensorStruct this[int idx]
        {
            get { return SensorNames[idx]; }
        }

        public int Count
        {
            // Counts every table entry, including both entries that share code -6.
            get { return SensorNames.Length; }
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            // Yields the entries in table order through the array's own enumerator, matching the
            // indexer positions.
            return SensorNames.GetEnumerator();
        }
    }
}
