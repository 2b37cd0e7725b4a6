/*
 * Declares the shared numeric error codes the program's layers use to report failures, with OK = 0
 * as success and the other codes grouped by hundreds by area.
 */
using System;

namespace ValtaRa
{
    namespace Exceptions
    {

        /// <summary>
        /// Common error codes for all applications.
        /// </summary>
        [Serializable]
        public enum ErrCodes {
            /// <summary>
            /// OK is 0, so an unassigned ErrCodes value reads as success.
            /// </summary>
            OK = 0,
            // 1==DATABASENOTOPEN was not transfered to .net dll
            PRTNMODULERR = 100,
            PROTNMODNOTDEF = 101,
            DATATOSHORT = 110,
            ACCESSDENIED = 120,														
            WRNGPGMID = 1000,
            MeasUnitNotFound =      1010,
            MeasUnitDiffQties =     1011,
            SpansAreReversed =      1020,
            TrTabNoMapping =        1021,
            TrTabIntToLessMappings= 1022,
            PLANT_NODE_NOT_FOUND =  1100,
            CalibratorNotFound   =  1101,
            ModuleSpecsNotFound  =  1102,
            WrngSpecsCalnAlgorithm= 1103,
            WrngSuperPosMethod    = 1104,
            WrngDueIntervalMode    = 1105,
            UnSuppCalnScheduleData = 1106,

            /// <summary>
            /// The sensor and temperature related codes occupy 1200 to 1205, next to the calibrator
            /// lookup codes at 1100 to 1106.
            /// </summary>
            UnknownSensorFamily =   1200,
            SensorNotSupported =    1201,
            NotAllowedSensorFamily= 1202,
            TempScaleNotSupported = 1203,
            ValueOutOfSensorRange = 1204,
            UndefRJMode = 1205,

            WrngInstruFunCode =     1300,

            InstruErrorLimits =     1400
        }
    }
}
