using ValtaRa;
using ValtaRa.Constants;
using System;
using System.Xml;
using System.Collections.Generic;

namespace ValtaRa
{
	/// <summary>
	/// A container for the ResultPointXmtr, ResultPointSwitch and ResultPointScale classes
	/// which keeps test point information and also contains the xml schema for the
	/// EventResult xml file.
	/// </summary>
	[Serializable]
	public abstract class ResultPointBase
	{
        protected EventResult eventResult;

		private string remark;
		
		private double maxDeviation;

        public ResultPointBase()
        {
        }

        public ResultPointBase(EventResult eventResult)
        {
            this.eventResult = eventResult;
        }

        // Also used by the xml deserializer.
        public void SetEventResult(EventResult eventResult)
        {
            this.eventResult = eventResult;
        }

		public string Remark
		{
			get {return remark;}
			set {remark = value;}
		}

		public double MaxDeviation
		{
			get {return maxDeviation;}
			set {maxDeviation = value;}
		}

		public abstract bool IsValid
		{
			get;
		}

		public abstract bool IsEmpty
		{
			get;
		}

		public abstract bool IsSkipped
		{
			get;
		}

		internal virtual void ReflectFixedResolutionToResultPoint()
		{
			throw new NotImplementedException("Implement in inheriting class.");
		}

		internal void ReadValues(XmlTextReader xmlRd)
		{
			throw new NotImplementedException();
		}

		internal virtual void WriteValues(XmlTextWriter xmlWr)
		{
			xmlWr.WriteStartElement(GetType().Name);

			// Written before VirtualValueWriter, so it is the first attribute; derived writers may
			// still add attributes only before they start child elements.
			xmlWr.WriteAttributeString("Remark", remark);
			
			VirtualValueWriter(xmlWr);

			xmlWr.WriteEndElement();
		}

		/// <summary>
		/// This method MUST be overridden by inheriting classes to write values unique in the classes.
		/// </summary>
		/// <param name="xmlWr"></param>
		protected virtual void VirtualValueWriter(XmlTextWriter xmlWr)
		{
			throw new NotImplementedException();
		}
	}

	[Serializable]
	public class Variable
	{
		public int Stability;
		private List<CalibratorID> calibratorID = new List<CalibratorID>();
		private List<ModuleID> moduleID = new List<ModuleID>();

		public List<Value> ModuleUncertainty;

		/// <summary>
		/// The role that the variable (PatternHorizontal1, ReferenceHorizontal1 etc) has in the program step. 
		/// Stored in order to be able to check the TransferProcedure without calibrator/module connected.
		/// </summary>
		public EntityRoles Role;

		private Value _value = new Value();
		private Value _uncertainty = new Value();
		private double fixedResolution = double.NaN;

		public bool RoundAwayFromZero = Value.UseAwayFromZeroRounding;

		private ReadingStatuses _readingStatus = ReadingStatuses.SkippedValue;

		public Variable()
		{
		}

		internal Variable(EntityRoles role)
		{
			Role = role;
		}
		
		// Do not delete.
		public List<CalibratorID> CalibratorID
		{
			get 
			{
                // A skipped variable whose value differs from a default Value reports no
                // calibrator IDs; the stored list is kept and comes back once the status changes.
                // Items added to the returned list are lost.
                if ((ReadingStatus == ReadingStatuses.SkippedValue) && (Value != new Value()))
                {
                    return new List<CalibratorID>();
                }
				return calibratorID;
			}
			set {calibratorID = value;}
		}

		public List<ModuleID> ModuleID
		{
			get 
			{
                if ((ReadingStatus == ReadingStatuses.SkippedValue) && (Value != new Value()))
                {
                    return new List<ModuleID>();
                }
				return moduleID;
			}
			set {moduleID = value;}
		}

		public Value Value
		{
			get {return _value;}
			set
			{
				_value = value;
				// Only a legal value sets the reading status to NoError; an illegal value is
				// stored but leaves the status as it was.
				if (!_value.IsIllegalValue)
				{
					if (FixedResolutionExists)
					{
						// Fix the resolution.
						_value.Resolution = new Value(fixedResolution.ToString(), this.RoundAwayFromZero).Resolution;
					}
					_readingStatus = ReadingStatuses.NoError;
				}
			}
		}

		public ReadingStatuses ReadingStatus
		{
			get {return _readingStatus;}
			set {_readingStatus = value;}
		}

		public Value Uncertainty
		{
			get 
			{ 
				// Any status other than NoError hides the stored uncertainty and reports NaN
				// instead.
				if (ReadingStatus == ReadingStatuses.NoError) 
					return _uncertainty;
				else
					return new Value(double.NaN, Value.UseAwayFromZeroRounding);
			}
			set {_uncertainty = value;}
		}

		// Also used when the variable is the source of the test.
		public bool Exists
		{
			get {return !SkippedValue;}
		}

		public bool SkippedValue
		{
			get {return ReadingStatus == ReadingStatuses.SkippedValue;}
		}

		public bool AbnormalStatus
		{
			// Only statuses other than NoError and SkippedValue count as abnormal.
			get {return ((ReadingStatus == ReadingStatuses.NoError) || (ReadingStatus == ReadingStatuses.SkippedValue)) ? false : true;}
		}

		// Used if the DMM is used to measure something else before but can also 
		// be used in a test afterwards.
		internal double FixedResolution
		{
			set 
			{
				// Setting NaN clears the fixed resolution and leaves the current value's
				// resolution unchanged.
				fixedResolution = value;
				if (FixedResolutionExists)
				{
					// Fix the resolution.
					_value.Resolution = new Value(fixedResolution.ToString(), this.RoundAwayFromZero).Resolution;
				}
			}
		}

		public bool FixedResolutionExists
		{
			// Equals is used because NaN == NaN is false, while double.Equals treats NaN as equal
			// to itself.
			get {return !fixedResolution.Equals(double.NaN);}
		}

		public override string ToString()
		{
			return _value.ToString();
		}

		//***********************************************************************
		//                   Methods used by the xmlSerializer
		//***********************************************************************

		/// <summary>
		/// For the CF xmlSerializer.
		/// </summary>
		/// <param name="xmlRd"></param>
		internal Variable(XmlTextReader xmlRd)
		{
			ReadValues(xmlRd);
		}
		
		internal void ReadValues(XmlTextReader xmlRd)
		{
			// With no ReadingStatus attribute the variable is read as NoError, not the
			// SkippedValue default.
			ReadingStatuses readingStatus = ReadingStatuses.NoError;
			
			Stability = XmlConvert.ToInt32(xmlRd.GetAttribute("Stability"));
			Role = (EntityRoles) CFHelpers.ParseEnum(typeof(EntityRoles), xmlRd.GetAttribute("Role")); //1.7

			if (xmlRd.GetAttribute("ReadingStatus") != null)
			{
				readingStatus = (ReadingStatuses)CFHelpers.ParseEnum(typeof(ReadingStatuses), xmlRd.GetAttribute("ReadingStatus"));
			}
			XmlHelpers.MoveToNext(xmlRd, typeof(Value));
			// The reason for the bad formatting of the Value in 1.5 is that the value
			// is automatically stored correctly formatted in the program in Variable object
			// when its value is set, while the stored Value in the program step collection is not.
			this.Value = new Value(xmlRd);
			// Set after Value, because the Value setter forces NoError for a legal value and would
			// otherwise overwrite the status read from the file.
			ReadingStatus = readingStatus;

			// To handle old versions.
			if (((double)new Value("1.6", RoundAwayFromZero)) < 1.6)
			{
				// Read one value only and cast it as list.
				XmlHelpers.MoveToNext(xmlRd, typeof(Value));
				if (ModuleUncertainty == null)
				{
					ModuleUncertainty = new List<Value>();
				}
				ModuleUncertainty.Add(new Value(xmlRd));
				XmlHelpers.MoveToNext(xmlRd, typeof(Value));
				Uncertainty = new Value(xmlRd);
			}

			while (xmlRd.Read())
			{
				if (xmlRd.NodeType == XmlNodeType.Element)
				{
					if (xmlRd.Name == typeof(CalibratorID).Name)
					{
						// Adds go through the getter; for a skipped variable with a non-default
						// value they land in a throw-away list.
						CalibratorID.Add(new CalibratorID(xmlRd));
					}
					else if (xmlRd.Name == typeof(ModuleID).Name)
					{
						ModuleID.Add(new ModuleID(xmlRd));
					}
				}
				else if (xmlRd.NodeType == XmlNodeType.EndElement)
				{
					// Stops at the end element named after the runtime type, so nested elements
					// with other names do not end the read.
					if (xmlRd.Name == this.GetType().Name)
						break;
				}
			}
		}
		
		/// <summary>
		/// For the xmlSerializer
		/// </summary>
		/// <param name="xmlWr"></param>
		internal void WriteValues(XmlTextWriter xmlWr)
		{
			xmlWr.WriteStartElement(GetType().Name);

			xmlWr.WriteAttributeString("Stability", XmlConvert.ToString(Stability));
			xmlWr.WriteAttributeString("Role", Role.ToString());
			// The status is written explicitly so that reading back does not fall into the NoError
			// default.
			xmlWr.WriteAttributeString("ReadingStatus", ReadingStatus.ToString());

			Value.WriteValues(xmlWr);

			// The getter may return an empty list for a skipped variable, so in that case no IDs
			// are written.
			if (this.CalibratorID != null)
			{
				foreach (CalibratorID calibratorID in this.CalibratorID)
				{
					calibratorID.WriteValues(xmlWr);
				}
			}
			if (this.ModuleID != null)
			{
				foreach (ModuleID moduleID in this.ModuleID)
				{
					moduleID.WriteValues(xmlWr);
				}
			}
			xmlWr.WriteEndElement();
		}
	}

	[Serializable]
	public class ScaleVariable
	{
//----------------- CF compatible  ---------------------
		public int Stability;
		/// <summary>
		/// ArrayList is used here rather than generic lists, matching the CF-compatible block this
		/// field belongs to.
		/// </summary>
		private System.Collections.ArrayList calibratorID = new System.Collections.ArrayList();
		
		private System.Collections.ArrayList moduleID = new System.Collections.ArrayList();
		
		public Value ModuleUncertainty = new Value(double.NaN, Value.UseAwayFromZeroRounding);

//------------------------------------------------------

		/// <summary>
		/// The role that the variable (PatternHorizontal1, ReferenceHorizontal1 etc) has in the program step. 
		/// Stored in order to be able to check the TransferProcedure without calibrator/module connected.
		/// </summary>
		public EntityRoles Role;
		private Value _value = new Value();
		private Value uncertainty = new Value();
		public FormatAccordingTodValueDelegate FormatDelegate;

		public bool RoundAwayFromZero = Value.UseAwayFromZeroRounding;

		private ReadingStatuses readingStatus = ReadingStatuses.SkippedValue;

		private bool _formatAccordingTodValue = true;
		
		public ScaleVariable()
		{
		}

		internal ScaleVariable(EntityRoles role)
		{
			Role = role;
		}
		
		public System.Collections.ArrayList CalibratorID
		{
			get 
			{
				// Unlike Variable, any status other than NoError, not only SkippedValue, hides the
				// IDs when the value differs from a default Value.
				if (ReadingStatus != ReadingStatuses.NoError && this.Value != new Value())
				{
					return new System.Collections.ArrayList();
				}
				else
				{
					return calibratorID;
				}
			}
			set {calibratorID = value;}
		}

		public System.Collections.ArrayList ModuleID
		{
			get 
			{
				if (ReadingStatus != ReadingStatuses.NoError && this.Value != new Value())
				{
					return new System.Collections.ArrayList();
				}
				else
				{
					return moduleID;
				}
			}
			set {moduleID = value;}
		}

		public Value Value
		{
			get {return _value;}
			set
			{
				_value = value;
				if (!_value.IsIllegalValue)
				{
					if (FormatAccordingTodValue)
					{
						// Store a formatted copy.
						_value = new Value(FormatDelegate(_value), RoundAwayFromZero);
					}
					readingStatus = ReadingStatuses.NoError;
				}
			}
		}

		public ReadingStatuses ReadingStatus
		{
			get {return readingStatus;}
			set {readingStatus = value;}
		}

		public Value Uncertainty
		{
			get 
			{
                if (ReadingStatus == ReadingStatuses.NoError)
                {
                    return uncertainty;
                }
                else
                {
                    return new Value(double.NaN, Value.UseAwayFromZeroRounding);
                }
			}
			set {uncertainty = value;}
		}

		// Also used when the variable is the source of the test.
		public bool Exists
		{
			get {return !SkippedValue;}
		}

		public bool SkippedValue
		{
			get {return ReadingStatus == ReadingStatuses.SkippedValue;}
		}

		public bool AbnormalStatus
		{
			get {return ((ReadingStatus == ReadingStatuses.NoError) || (ReadingStatus == ReadingStatuses.SkippedValue)) ? false : true;}
		}

		public bool FormatAccordingTodValue
		{
			get {return _formatAccordingTodValue;}
			set {_formatAccordingTodValue = value;}
		}

		public override string ToString()
		{
			return _value.ToString();
		}
		
		//***********************************************************************
		//                   Methods used by the xmlSerializer
		//***********************************************************************
		
		/// <summary>
		/// For the CF xmlSerializer.
		/// </summary>
		/// <param name="xmlRd"></param>
		internal ScaleVariable(XmlTextReader xmlRd, bool formatAccordingTodValue, FormatAccordingTodValueDelegate formatDelegate)
		{
			// The format settings are assigned before ReadValues because setting Value during the
			// read already uses them.
			FormatAccordingTodValue = formatAccordingTodValue;
			FormatDelegate = formatDelegate;
			ReadValues(xmlRd);
		}

		/// <summary>
		/// For the CF xmlSerializer.
		/// </summary>
		/// <param name="xmlRd"></param>
		internal void ReadValues(XmlTextReader xmlRd)
		{
			ReadingStatuses readingStatus = ReadingStatuses.NoError;
			
			Stability = XmlConvert.ToInt32(xmlRd.GetAttribute("Stability"));
			Role = (EntityRoles) CFHelpers.ParseEnum(typeof(EntityRoles), xmlRd.GetAttribute("Role")); //1.7

			if (xmlRd.GetAttribute("ReadingStatus") != null)
			{
				readingStatus = (ReadingStatuses)CFHelpers.ParseEnum(typeof(ReadingStatuses), xmlRd.GetAttribute("ReadingStatus"));
			}
			XmlHelpers.MoveToNext(xmlRd, typeof(Value));
			// The reason for the bad formatting of the Value in 1.5 is that the value
			// is automatically stored correctly formatted in the program in Variable object
			// when its value is set, while the stored Value in the program step collection is not.
			this.Value = new Value(xmlRd);
			// Restored after Value for the same reason as in Variable: the setter would otherwise
			// force NoError.
			ReadingStatus = readingStatus;
			// The element order is fixed: Value, then ModuleUncertainty, then Uncertainty, the
			// same order WriteValues uses.
			XmlHelpers.MoveToNext(xmlRd, typeof(Value));
			ModuleUncertainty = new Value(xmlRd);
			XmlHelpers.MoveToNext(xmlRd, typeof(Value));
			Uncertainty = new Value(xmlRd);
            
			// Assigned fresh lists so the IDs read here never add to lists shared with another
			// variable.
			CalibratorID = new System.Collections.ArrayList();
			ModuleID = new System.Collections.ArrayList();
			
			while (xmlRd.Read())
			{
				if (xmlRd.NodeType == XmlNodeType.Element)
				{
					if (xmlRd.Name == typeof(CalibratorID).Name)
					{
						// Adds go through the getter, so IDs of a variable not in NoError with a
						// non-default value are dropped.
						CalibratorID.Add(new CalibratorID(xmlRd));
					}
					else if (xmlRd.Name == typeof(ModuleID).Name)
					{
						ModuleID.Add(new ModuleID(xmlRd));
					}
				}
				else if (xmlRd.NodeType == XmlNodeType.EndElement)
				{
					if (xmlRd.Name == this.GetType().Name)
						break;
				}
			}
		}
		
		/// <summary>
		/// For the CF xmlSerializer.
		/// </summary>
		/// <param name="xmlWr"></param>
		internal void WriteValues(XmlTextWriter xmlWr)
		{
			xmlWr.WriteStartElement(GetType().Name);

			xmlWr.WriteAttributeString("Stability", XmlConvert.ToString(Stability));
			xmlWr.WriteAttributeString("Role", Role.ToString());
			xmlWr.WriteAttributeString("ReadingStatus", ReadingStatus.ToString());

			this.Value.WriteValues(xmlWr);
			ModuleUncertainty.WriteValues(xmlWr);
			// Writes through the getter, so a status other than NoError writes NaN rather than the
			// stored uncertainty.
			Uncertainty.WriteValues(xmlWr);

			if (this.CalibratorID != null)
			{
				foreach (CalibratorID calibratorID in this.CalibratorID)
				{
					calibratorID.WriteValues(xmlWr);
				}
			}
			if (this.ModuleID != null)
			{
				foreach (ModuleID moduleID in this.ModuleID)
				{
					moduleID.WriteValues(xmlWr);
				}
			}
			xmlWr.WriteEndElement();
		}
	}
}
