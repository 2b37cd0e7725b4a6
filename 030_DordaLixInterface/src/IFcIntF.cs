/*
 * Two parameterless calls with no return value, DriverProperties and Properties.
 */
namespace DordaLixInterface
{
    public interface IFcIntF
    {
        void DriverProperties();
        void Properties();
    }
}
