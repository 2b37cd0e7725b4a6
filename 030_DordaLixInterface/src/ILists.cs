/*
 * Internal contract (no public modifier) for string-keyed lists: list IDs, fetch a list or item by
 * ID, and add, update or remove items. Adding takes only the item data, with no list ID.
 */
namespace DordaLixInterface
{
    interface ILists
    {
        string[] GetLists();
        ICIList GetListAtID(string listID);
        ICIListItem GetListItemInList(string listID, string itemID);
        void AddListItemInList(ICIListItem listData);
        void UpdateListItemInList(string listID, string itemID, ICIListItem listData);
        void RemoveListItemInList(string listID, string itemID);
    }
}
