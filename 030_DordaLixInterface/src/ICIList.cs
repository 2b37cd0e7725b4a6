/*
 * A named, described list whose entries are ICIListItem key/value pairs.
 */
namespace DordaLixInterface
{
    public interface ICIList
    {
        ICIListItem[] Items { get; set; }
        string Name { get; set; }
        string Description { get; set; }
    }
}
