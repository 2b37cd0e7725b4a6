/*
 * Error graph scale factors, where each autoscale member is its fixed counterpart plus 64; for
 * example, X2 is 4 and X2_AUTOSCALE is 68.
 */
namespace DordaLixInterface
{
    public enum ErrorGraphScalings
    {
        UNDEFINED = -1,
        QUARTER,
        HALF,
        X1,
        X1ANDHALF,
        X2,
        X4,
        X5,
        X10,
        QUARTER_AUTOSCALE = QUARTER + 64,
        HALF_AUTOSCALE,
        X1_AUTOSCALE,
        X1ANDHALF_AUTOSCALE,
        X2_AUTOSCALE,
        X4_AUTOSCALE,
        X5_AUTOSCALE,
        X10_AUTOSCALE
    }
}
