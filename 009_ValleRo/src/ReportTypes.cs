/*
 * Report kinds with power-of-two values from 1 to 16.
 */
namespace ValleRo
{
    public enum ReportTypes
    {
        CERTIFICATE = 1,
        LABEL = 2,
        REPORT = 4,
        HISTORYTREND = 8,
        AUDITTRAIL = 16
    }
}
