using System;
using System.Collections;
using System.Xml;
using System.Xml.Serialization;
using System.Collections.Generic;

using ValtaRa.Constants;

namespace ValtaRa
{
	/// <summary>
	/// A collection of ResultPointXmtr, ResultPointSwitch and ResultPointScale, 
	/// created by the xml deserializer so also contains the schema for the
	/// EventResult xml file in order to send the EventResult to the server.
	/// </summary>
	[Serializable]
	[XmlInclude(typeof(ResultPointsListXmtr))]
	public class ResultPointsListBase : CollectionBase
	{
		/// <summary>
		/// Back-reference handed to every point added through Add(ResultPointBase); it is null
		/// after the parameterless constructor until SetEventResult is called.
		/// </summary>
		protected EventResult eventResult;

		public ResultPointsListBase()
		{
		}

		public ResultPointsListBase(EventResult eventResult)
		{
            this.eventResult = eventResult;
		}

		// Also used by the xml deserializer.
		internal void SetEventResult(EventResult eventResult)
		{
			this.eventResult = eventResult;
		}	

		// -----------  Methods for handling values in the collection   ----------

		// Indexer, used by the xml deserializer.
		public ResultPointBase this[int indx]
		{
			get 
			{
				// An empty list returns null for any index, but a non-empty list with an
				// out-of-range index still throws from the inner list.
				if (this.Count <= 0)
				{
					return null;
				}
				return (ResultPointBase)InnerList[indx];
			}
		}

		public int IndexOf(ResultPointBase value)
		{
			return List.IndexOf(value);
		}

		public int NumberOf(ResultPointBase value)
		{
			// One-based position of the point; a point not in the list gives 0 because IndexOf
			// returns -1.
			return List.IndexOf(value) + 1;
		}

		/// <summary>
		/// Add a point to the collection.
		/// </summary>
		/// <param name="rp"></param>
		public void Add(ResultPointBase rp)
		{
			// Points added here take this list's event result, replacing whatever they carried
			// before.
			rp.SetEventResult(eventResult);
			// InnerList is used rather than List, so the CollectionBase OnInsert and OnValidate
			// hooks are not raised for added points.
			InnerList.Add(rp);
		}

		/// <summary>
		/// Remove a point from the collection.
		/// </summary>
		/// <param name="value"></param>
		public void Remove(ResultPointBase value)
		{
			List.Remove(value);
		}

		// The first ResultPointBase in the list.
		public ResultPointBase FirstPoint
		{
			get
			{
				if (this.Count <= 0)				
				{
					return null;
				}
				return (ResultPointBase)InnerList[0];
			}
		}

		// The last ResultPointBase in the list.
		public ResultPointBase LastPoint
		{
			get
			{
				if (this.Count <= 0)								
				{
					return null;
				}
				// Count is checked first so this never indexes at -1 on an empty list.
				return (ResultPointBase)InnerList[InnerList.Count-1];
			}
		}

		// --------------- Virtual methods    ----------------

		/// <summary>
		/// Called by the MainApp to create a new point in the list.
		/// Methods that override this method also create a pair of points
		/// to start a new step in the calibration program.
		/// </summary>
		/// <returns></returns>
		public virtual ResultPointBase Add()
		{
			throw new NotImplementedException();
		}

		// The following methods work in the result list that is sent to the DSi.

		// It is called by methods that change the skipped status of the
		// program points.
		public void RemoveSkippedPoints()
		{
			// Iterates from the end so removing an item does not shift the indexes still to be
			// visited.
			for (int i = Count-1; i > -1; i--)
			{
				if (this[i].IsSkipped) Remove(this[i]);
			}
		}
	
		protected void MakeSureListsAreNotShared(Variable variable)
		{
			// No need to clone the ModuleUncertainty list that contains one single object.
			
			if (variable.CalibratorID != null)
			{
				// Copies into a new list so that a variable sharing its lists with another object
				// can be changed without touching the other. Only the list is new; the ID objects
				// inside stay shared.
				CalibratorID[] cloneList = variable.CalibratorID.ToArray();
				variable.CalibratorID = new List<CalibratorID>();
				variable.CalibratorID.AddRange(cloneList);
			}
			if (variable.ModuleID != null)
			{
				ModuleID[] cloneList = variable.ModuleID.ToArray();
				variable.ModuleID = new List<ModuleID>();
				variable.ModuleID.AddRange(cloneList);
			}
		}

		protected void MakeSureListsAreNotShared(ScaleVariable variable)
		{
			// No need to clone the ModuleUncertainty because of value type.

			if (variable.CalibratorID != null)
			{
				// ArrayList.Clone is shallow, so this also gives a new list holding the same ID
				// objects.
				variable.CalibratorID = (ArrayList)variable.CalibratorID.Clone();
			}
			if (variable.ModuleID != null)
			{
				variable.ModuleID = (ArrayList)variable.ModuleID.Clone();
			}
		}

		// Make all points in both lists equal concerning skipped status.
		public virtual void SetEqualSkippedStatusForPoints()
		{
			throw new NotImplementedException();
		}

		public virtual bool IsAnyOfPointsAbnormal()
		{
			throw new NotImplementedException();
		}

		public virtual bool IsAnyOfPointsSkipped()
		{
			throw new NotImplementedException();
		}

		public virtual bool IsAnyOfPointsValid()
		{
			throw new NotImplementedException();
		}

		public virtual bool IsAnyOfPointsValidEx()
		{
			throw new NotImplementedException();
		}

		public virtual bool IsAllPointsSkipped()
		{
			throw new NotImplementedException();
		}

		public virtual bool IncompleteCalibration(bool beforeSaving, RepeatTypes repeatType)
		{
			throw new NotImplementedException();
		}

		public virtual AdditionalErrorStatuses AdditionalErrorStatus(AdditionalErrorStatuses additionalErrorStatus)
		{
			throw new NotImplementedException();
		}

		/// <summary>
		/// Called by the ReadValues method in the XmlContainer.
		/// </summary>
		/// <param name="xmlRd"></param>
		internal virtual void ReadValues(XmlTextReader xmlRd)
		{
			// Reads forward until this list's own end element; unknown child elements are skipped,
			// and a point read here gets this list's event result through Add.
			while (xmlRd.Read())
			{
				if (xmlRd.NodeType == XmlNodeType.Element)
				{
					if (xmlRd.Name == typeof(ResultPointXmtr).Name)
					{
						Add(new ResultPointXmtr(xmlRd));
					}
					else if (xmlRd.Name == typeof(ResultPointSwitch).Name)
					{
						Add(new ResultPointSwitch(xmlRd));
					}
					else if (xmlRd.Name == typeof(ResultPointScale).Name)
					{
						// Scale points take the event result in the constructor as well,
						// presumably because building the point may already need it.
						Add(new ResultPointScale(xmlRd, eventResult));
					}
				}
				else if (xmlRd.NodeType == XmlNodeType.EndElement)
				{
					// The end tag must match the runtime type name, which is also the name
					// WriteValues writes, so a derived list round-trips under its own name.
					if (xmlRd.Name == this.GetType().Name)
						break;
				}
			}
		}

		/// <summary>
		/// Virtual method that can be overridden in derived classes to write constant
		/// values that are unique for the class.
		/// </summary>
		/// <param name="xmlWr"></param>
		protected virtual void VirtualValueWriter(XmlTextWriter xmlWr)
		{
			throw new NotImplementedException();
		}

		internal void WriteValues(XmlTextWriter xmlWr)
		{
			xmlWr.WriteStartElement(this.GetType().Name);

			// Derived-class values are written as the list element's first content, before any
			// point element, and this base version throws.
			VirtualValueWriter(xmlWr);

			foreach (Object point in this)
			{
				((ResultPointBase) point).WriteValues(xmlWr);
			}

			xmlWr.WriteEndElement();
		}
	}
}
