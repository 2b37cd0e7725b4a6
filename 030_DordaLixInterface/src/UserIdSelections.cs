/*
 * How a user ID is obtained: typed in (0, the default) or picked from a list (1).
 */
namespace DordaLixInterface
{
    public enum UserIdSelections
    {
        ManuallyEnterUserId,
        SelectUserIdFromList
    }
}
