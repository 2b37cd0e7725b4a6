/*
 * Transfer function codes. The first five functions are single bits from 1 to 0x10, None is 0x200
 * (512), and STEPPED through Exponential follow as 513–516.
 */
namespace DordaLixInterface
{
    public enum TransferFunctions
    {
        UndefinedNonStandard = 0,
        SquarRoot = 1,
        Linear = 2,
        Pow3SqRoot = 4,
        Square = 8,
        Pow5SqRoot = 0x10,
        None = 0x200,
        // Read by TeldaBex (011)
        STEPPED = 513,
        Power = 514,
        Logarithmic = 515,
        Exponential = 516,
    }
}
