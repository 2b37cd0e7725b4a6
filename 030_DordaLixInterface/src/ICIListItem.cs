/*
 * One string key with one string value, the entry type held in ICIList.Items.
 */
namespace DordaLixInterface
{
    public interface ICIListItem
    {
        string Key { get; set; }
        string Value { get; set; }
    }
}
