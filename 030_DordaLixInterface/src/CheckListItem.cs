/*
 * Holds the id and description of one check list entry as plain read-write strings, without
 * validation.
 */
namespace DordaLixInterface
{
  public class CheckListItem
  {
    private string m_id;
    public string Id
    {
      get { return m_id; }
      set { m_id = value; }
    }

    private string m_description;
    public string Description
    {
      get { return m_description; }
      set { m_description = value; }
    }

  }
}
