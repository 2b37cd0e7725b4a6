/*
 * Adds a check status and a free-text note to a check list item, keeping its id and description.
 */
namespace DordaLixInterface
{
  public class CheckListResultItem : CheckListItem
  {
    private CheckStatuses m_status;
    public CheckStatuses Status
    {
      get { return m_status; }
      set { m_status = value; }
    }

    private string m_note;
    public string Note
    {
      get { return m_note; }
      set { m_note = value; }
    }

  }
}
