/*
 * Asynchronous contract for moving calibration data lists, such as procedures, units, users,
 * sensors, calibrators, weight sets and results, in and out of some store. Callers can check
 * whether procedures or results exist, store or fetch each list, delete it, and compare procedure
 * file age. Every member returns a Task, so implementations may await I/O.
 */
using System.Threading.Tasks;

using ValtaRa;

namespace ValleRo.Communication {
  public interface IComDriver
  {
    Task DisconnectAsync();
    Task<bool> ProceduresExistsAsync();
    Task<bool> ResultsExistsAsync();
    Task StoreProceduresAsync( CalnProcsList calnProcs );
    Task StoreUnitListAsync( MeasUnitsList unitList );
    Task StoreUserListAsync( UserList userList );
    Task StoreCTSListAsync( CTSensorList ctsList );
    Task StoreTextFileAsync( string xml );
    Task StoreCalibratorListAsync(CalibratorList calibrator);
    /// <summary>
    /// Weight sets are stored and fetched as a CalibratorList, the same type the calibrator members
    /// use.
    /// </summary>
    Task StoreWeightSetListAsync( CalibratorList weightSet );
    Task<EventResultsList> GetResultsAsync();
    Task<EventResultsList> GetProceduresAndResultsAsync();
    Task<CalnProcsList> GetProceduresAsync();
    Task<CalibratorList> GetCalibratorListAsync();
    Task<CalibratorList> GetWeightSetListAsync();
    Task StoreResultsAsync( EventResultsList resultsList );
    Task DeleteProceduresAsync();
    Task DeleteResultsAsync();
    Task DeleteUnitListAsync();
    Task DeleteCalibratorListAsync();
    Task DeleteWeightSetListAsync();
    Task<bool> ProcedureXMLFileIsOlderThanCurrentAsync();
  }
}
