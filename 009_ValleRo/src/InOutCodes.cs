/*
 * Four signal kinds, numbered 0 to 3: input, output, supply, digital.
 */
namespace ValleRo
{
    public enum InOutCodes
    {
        Input = 0,
        Output   = 1,
        Supply   = 2,
        Digital = 3
    }
}
