/*
 * An event result that keeps its averaged repeat results in a list of its own.
 */
using System;

namespace ValtaRa;

[Serializable]
public class EventResultWithAveragesCalculated : EventResult
{
	private CalnRepeatResultList _AverageResultList;

	public EventResultWithAveragesCalculated() : base()
	{
	}

	public EventResultWithAveragesCalculated(CalnProcedure calnProc) : base(calnProc)
	{
	}

	/// <summary>
	/// Returns exactly the list last assigned, or null until one is set; nothing here computes
	/// averages.
	/// </summary>
	public override CalnRepeatResultList AverageResultList
	{
		get
		{
			return _AverageResultList;
		}
		set
		{
			_AverageResultList = value;
		}
	}

}
