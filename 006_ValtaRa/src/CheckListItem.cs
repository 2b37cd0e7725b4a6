/*
 * A serializable checklist entry holding an index, an ID and a description.
 */
using System;

namespace ValtaRa
{
    [Serializable()]
    public class CheckListItem
    {
        public int Index { get; set; }
        public string ID { get; set; }
        public string Description { get; set; }

        public CheckListItem()
        {
        }
    }
}
