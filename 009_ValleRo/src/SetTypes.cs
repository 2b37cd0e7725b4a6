/*
 * Set kinds: position sets are 0 and device sets are 1.
 */
namespace ValleRo
{
    public enum SetTypes
    {
        PositionSet = 0,
        DeviceSet = 1
    }
}
