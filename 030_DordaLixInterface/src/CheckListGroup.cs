/*
 * Names a group of check list items; the list starts empty and callers cannot replace it.
 */
using System.Collections.Generic;

namespace DordaLixInterface
{
  public class CheckListGroup
  {
    public List<CheckListItem> CheckListItems { get; private set; }
    public string Name { get; set; }

    public CheckListGroup()
    {
      CheckListItems = new List<CheckListItem>();
    }
  }
}
