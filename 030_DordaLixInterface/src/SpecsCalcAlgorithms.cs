/*
 * Calculation algorithm selector with codes 0–3, where DEFAULT is 0.
 */
namespace DordaLixInterface
{
    public enum SpecsCalcAlgorithms
    {
        DEFAULT = 0,
        TC30X_TEMP_SPECS = 1,
        // Read by TeldaBex (011)
        Linear = 2,
        Difference = 3,
    }
}
