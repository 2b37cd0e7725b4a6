/*
 * Holds a checklist-style calibration procedure: a description, a list of checklist groups, a
 * result-note setting, and a count of items across all groups. Both constructors start with an
 * empty group list, but the public setter can replace it with null.
 */
using System;
using System.Collections.Generic;

namespace ValtaRa
{
	[Serializable()]
	public class CalnProcedureCheckList : CalnProcedure
	{
		public string CheckListDescription { get; set; }
        public List<CheckListGroup> CheckListGroups { get; set; }
		public Constants.RequireResultNote RequireResultNote { get; set; }

		public CalnProcedureCheckList()
		{
            CheckListGroups = new List<CheckListGroup>();
		}

		public CalnProcedureCheckList(InstrumentFunction insFun, int dbCode, string name)
            : base(insFun, dbCode, name)
		{
            this.CheckListGroups = new List<CheckListGroup>();
		}

		public override int GetHashCode()
		{
			return base.GetHashCode();
		}

		/// <summary>
		/// Matches this type or a subclass, then uses the base comparison. The hash comes from the
		/// base too, so it stays consistent with Equals.
		/// </summary>
		public override bool Equals(object obj)
		{
			return ((obj is ValtaRa.CalnProcedureCheckList) && base.Equals(obj));
		}

        public int TotalChecklistItemCount()
        {
            // Adds up the item counts of each group. A null group list, or a group whose item list
            // is null, adds zero, so an empty checklist returns 0.
            int totalChecklistItems = 0;
            if (CheckListGroups != null)
            {
                foreach (CheckListGroup group in CheckListGroups)
                {
                    if (group.CheckListItems != null)
                    {
                        totalChecklistItems += group.CheckListItems.Count;
                    }
                }
            }
            return totalChecklistItems;
        }
    }
}
