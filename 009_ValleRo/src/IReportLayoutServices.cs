/*
 * Contract for managing report layouts. It lists ReportItem entries per report kind, reads and
 * writes layout text, and inserts, deletes and renames reports. It also answers per-kind printing
 * permission checks and keeps a list of invalid layout names that can be read and cleared.
 */
using ValleRo.RenleRo;
using ValleRo.BxData;

using ValtaRa;

namespace ValleRo
{
    public interface IReportLayoutServices
    {
        #region "//--- Report Layout Methods ---//"
        
        ReportItem[] GetReportList();
        ReportItem[] GetLabelList();
        ReportItem[] GetCertificateList();
        ReportItem[] GetHistoryTrendList();
        ReportItem[] GetAuditTrailList();
        /// <summary>
        /// Layouts travel as strings; the bool flags mark export or import.
        /// </summary>
        string GetFileData(bool bExport, ReportItem report);
        bool PutFileData( bool bImport, ReportItem reportname, string layout );
        bool InsertReport( bool bImport, ReportItem reportname, int reportTypeCode, string layout );
        bool DeleteReport(ReportItem reportname);
        bool RenameReport(ReportItem report);
        bool IsLayoutDesignAllowed();
        bool IsATPrintingAllowed();
        bool IsHistoryTrendPrintingAllowed();
        bool IsCertificatePrintingAllowed();
        bool IsReportPrintingAllowed();
        bool IsLabelPrintingAllowed();
        bool GetAutoScale();
        int GetUnderlyingPosition(string path);
        int GetReportCode(string reportName, int reportTypeCode);
        string GetInvalidLayoutNames();
        void ClearInvalidLayoutNames();
        #endregion
    }
}
