/*
 * A single call that passes a Database description to the implementer.
 */
namespace DordaLixInterface
{
    public interface IDatabase
    {
        void SetDatabaseInfo(Database database);
    }
}
