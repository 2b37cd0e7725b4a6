using System;
using System.Collections;

namespace ValleRo.AuditTrail
{
	/// <summary>
	/// Strongly typed list of audit log rows; serializable so it can cross the remoting boundary.
	/// </summary>
	[Serializable()]
	public class AuditLogRowCollection : CollectionBase
	{
		public AuditLogRow this[int index]
		{
			get { return (AuditLogRow)List[index]; }
			set { List[index] = value; }
		}

		public int Add(AuditLogRow value)
		{
			return List.Add(value);
		}

		public void AddRange(AuditLogRowCollection value)
		{
			for (int i = 0; i < value.Count; i++)
				Add(value[i]);
		}

		public void AddRange(AuditLogRow[] value)
		{
			for (int i = 0; i < value.Length; i++)
				Add(value[i]);
		}

		public bool Contains(AuditLogRow value)
		{
			return List.Contains(value);
		}

		public void Remove(AuditLogRow value)
		{
			List.Remove(value);
		}
	}
}
