/*
 * Two login levels: STARTUP is 0 and CONFIRMATION is 1.
 */
namespace ValleRo
{
    public enum LoginLevel
    {
        STARTUP = 0,
        CONFIRMATION = 1
    }
}
