/*
 * Contact kinds, with Undefined at 0 and RELAY pinned at 4, right after DryContactHigh at 3.
 */
namespace DordaLixInterface
{
    public enum ContactTypes
    {
        Undefined,
        WetContact,
        DryContactLow,
        DryContactHigh,
        // Read by TeldaBex (011)
        RELAY = 4,
    }
}
