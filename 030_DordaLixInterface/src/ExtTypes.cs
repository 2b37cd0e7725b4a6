/*
 * Placement choices Internal, External and StandAlone, with Undefined as the zero default.
 */
namespace DordaLixInterface
{
    public enum ExtTypes
    {
        Undefined,
        Internal,
        External,
        StandAlone
    }
}
