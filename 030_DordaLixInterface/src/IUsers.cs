/*
 * Contract for User records: list them all, add, update or remove one, or update them together
 * from a sequence.
 */
using System.Collections.Generic;

namespace DordaLixInterface
{
    public interface IUsers
    {
        IEnumerable<User> GetUserList();
        void AddUser(User user);
        void UpdateUser(User user);
        void UpdateUserList(IEnumerable<User> users);
        void RemoveUser(User user);
    }
}
