/*
 * A serializable group with an index and a name; the constructor leaves its item list null.
 */
using System;
using System.Collections.Generic;

namespace ValtaRa
{
    [Serializable()]
    public class CheckListGroup
    {
        public List<CheckListItem> CheckListItems { get; set; }
        public int Index { get; set; }
        public string Name { get; set; }

        public CheckListGroup()
        {
        }
    }
}
