/*
 * Ways a function can be limited: not at all, by supervisor password, or fully disabled.
 */
namespace DordaLixInterface
{
    public enum FunctionalityRestrictions
    {
        None,
        SupervisorPassword,
        Disabled,
    }
}
