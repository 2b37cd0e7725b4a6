/*
 * Serializable data classes that add fields to the base procedure checklist and repeat-result
 * types, plus a small typed collection of channel entries. BxCalnProcedureCheckList holds
 * scheduling, timing and document-link fields on top of its base, and can build a plain
 * CalnProcedureCheckList carrying its inherited settings. SetExt groups SetContent entries in a
 * SetContentList.
 */
using System;
using System.Collections;
using System.ComponentModel;

using ValtaRa;


namespace PrivoTia
{
	//======================================================================
	//                *** PROCEDURE DATA ***
	//======================================================================

	
	/// <summary>
	/// BxCalnProcedureCheckList is the extension of CalnProcedureCheckList
	/// It can store more fields for current applications.
	/// </summary>
	[Serializable()]
	public class BxCalnProcedureCheckList : CalnProcedureCheckList
	{
		/// <summary>
		/// These extra fields get the language defaults (DateTime.MinValue, false, 0, 0.0) unless a
		/// caller sets them, because neither constructor assigns them.
		/// </summary>
		public System.DateTime NextDueDate;
		public bool ProcedureFieldCal;
		public int ProcedureCalInterval;
		public int ProcedureCalIntervalUnit;
		public double WorkTimeNeeded;
		/// <summary>
		/// Starts null, so a caller must create the ArrayList before adding entries; the list is
		/// untyped and accepts any object.
		/// </summary>
		public ArrayList ProcedureDocumentLinks = null;  //documentation file list to describe procedure
		//=================================================================== 
		public BxCalnProcedureCheckList() : base()
		{
		}
		public BxCalnProcedureCheckList(InstrumentFunction insFun, int dbCode, string name) : base(insFun, dbCode, name) 
		{
		}

		/// <summary>
		/// Builds the result from the supplied function, code and name, not from this object's own,
		/// then assigns the inherited settings one by one. Fields declared only in this class, such
		/// as NextDueDate, WorkTimeNeeded and ProcedureDocumentLinks, are not carried over, so the
		/// returned object loses them.
		/// </summary>
		public CalnProcedureCheckList ConvertAsCalnProcedureCheckList(InstrumentFunction insFun, int dbCode, string name)
		{
			CalnProcedureCheckList cp = new CalnProcedureCheckList(insFun, dbCode, name);
			cp.Active = this.Active;
			cp.AdjustmentNote = this.AdjustmentNote;
			cp.AfterCalnNote = this.AfterCalnNote;
			cp.AsFoundRepeatCount = this.AsFoundRepeatCount;
			cp.AsLeftRepeatCount = this.AsLeftRepeatCount;
			cp.AssignTo = AssignTo;
			cp.BeforeCalnNote = this.BeforeCalnNote;
			cp.CalibrationStrategy = this.CalibrationStrategy;
			cp.CheckListDescription = CheckListDescription;
			cp.WorkOrderNumber = this.WorkOrderNumber;
			cp.WorkOrderStatus = this.WorkOrderStatus;
			cp.WorkOrderStartDate = this.WorkOrderStartDate;
			cp.WorkOrderEndDate = this.WorkOrderEndDate;
			cp.CalnIntrvl = CalnIntrvl;
			cp.CalnPointsRef = this.CalnPointsRef;
			cp.CheckListGroups = CheckListGroups;
			cp.Classification = this.Classification;
			cp.DueDate = this.DueDate;
			cp.Environment = this.Environment;
			cp.ErrLimits = this.ErrLimits;
			cp.LoopSupply = this.LoopSupply;
			cp.LoopSupplyInput = this.LoopSupplyInput;
			cp.ProcedureUFCheck1 = this.ProcedureUFCheck1;
			cp.ProcedureUFCheck2 = this.ProcedureUFCheck2;
			cp.ProcedureUFCheck3 = this.ProcedureUFCheck3;
			cp.ProcedureUFCheck4 = this.ProcedureUFCheck4;
			cp.ProcedureUFCheck5 = this.ProcedureUFCheck5;
			cp.ProcedureUFText1 = this.ProcedureUFText1;
			cp.ProcedureUFText2 = this.ProcedureUFText2;
			cp.ProcedureUFText3 = this.ProcedureUFText3;
			cp.ProcedureUFText4 = this.ProcedureUFText4;
			cp.ProcedureUFText5 = this.ProcedureUFText5;
			cp.QualitySys = this.QualitySys;
			// When this object's list is null, the assignment is skipped and the new object keeps
			// whatever value its constructor gave it.
			if(this.RecommendedCalibrators != null) cp.RecommendedCalibrators = this.RecommendedCalibrators;
			cp.RequireStableOutput = this.RequireStableOutput;
			cp.RejectIfCalibratorOverdue = this.RejectIfCalibratorOverdue;
			cp.RequireResultNote = RequireResultNote;
			cp.StartDateMode = this.StartDateMode;
			cp.UsePreviousCalibrationValuesInManualEntry = this.UsePreviousCalibrationValuesInManualEntry;
			cp.UsrDefParam1 = this.UsrDefParam1;
			cp.UsrDefParam2 = this.UsrDefParam2;
			cp.UsrDefParam3 = UsrDefParam3;
			return cp;

		}

		
	}

	/// <summary>
	/// Store extension calibration results to be recorded
	/// </summary>
	[Serializable()]
	public class BxCalnRepeatResult : CalnRepeatResult
	{
		//==========================================================	
		public BxCalnRepeatResult() : base()
		{}
		/// <summary>
		/// Passes the event result straight to the base constructor; this class adds no state of
		/// its own.
		/// </summary>
		public BxCalnRepeatResult(EventResult eventResult) : base(eventResult)
		{}
	}

	//==============================================================================
	//functional set of channels
	//==============================================================================
	/// <summary>
	/// SetContent extension. This class is currently not in use 
	///  </summary>
	[Serializable()]
	public class SetExt
	{
		public int Code;
		/// <summary>
		/// Defaults to false, so a new set is not treated as a position set unless a caller sets
		/// it.
		/// </summary>
		public bool IsPosition = false;
		public string Name;
		public string Description;
		/// <summary>
		/// Created with the object, so Items is never null on a new instance and can be added to at
		/// once.
		/// </summary>
		public SetContentList Items = new SetContentList();
		//=======================================================
	}
	//-----------------------------------------------------------------------
	[Serializable()]
	public class SetContentList : CollectionBase
	{
		/// <summary>
		/// The indexer is read-only. On an empty list it returns null for any index. On a non-empty
		/// list, an index outside 0..Count-1 makes the underlying ArrayList throw
		/// ArgumentOutOfRangeException.
		/// </summary>
		public SetContent this[int indx]
		{
			get 
			{
				if(Count<=0)return null;
				return (SetContent)InnerList[indx];
			}
		}
		/// <summary>
		/// A null entry is not stored and the method returns -1. Otherwise it returns the new
		/// entry's position, for example 0 for the first item added.
		/// </summary>
		public int Add(SetContent ce)
		{
			if(ce != null)return InnerList.Add(ce);
			return -1;
		}
		public void Sort()
		{
			// Uses ArrayList's default comparer, so the order comes from each element's own
			// IComparable implementation.
			InnerList.Sort();
		}
	}

	/// <summary>
	/// Item of SetContentList. This class is currently not in use 
	///  </summary>
	[Serializable()]
	public class SetContent 
	{
		public string ID; 
		public string ChannelNumber;
		//==============================================================================
	}
}
