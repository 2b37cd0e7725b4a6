using System;
using System.Xml;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;
using System.Xml.Serialization;
using ValtaRa;

namespace ValtaRa
{
	/// <summary>
	/// Time Interval struct that takes the start date and time interval as parameter and provides the DueDate
	/// </summary>
	[Serializable]
	public struct TimeInterval:IComparable
	{
		private TimeSpan _interval;
		private DateTime _startdate;
		private Constants.Units _unit;
		private double _origIntrvl;

		
		/// <summary>
		/// Calculates the interval from the given value in the given unit, starting at the start date
		/// </summary>
		/// <param name="timeIntrvl">time interval in the given unit</param>
		/// <param name="timeUnit">unit of the time interval</param>
		/// <param name="startdate">start of the interval</param>
		private void SetInterval(double timeIntrvl, Constants.Units timeUnit, DateTime startdate)
		{
			// Only negative values are rejected; zero gives an empty interval. The steps below
			// expand the interval by calendar arithmetic, so its length depends on the start date.
			if (timeIntrvl < 0) throw new Exception("TimeInterval::Negative time interval!");
			_unit = timeUnit;
			_startdate = startdate;
			_interval = new TimeSpan(0);
			DateTime interval = new DateTime(startdate.Ticks);

			if (timeIntrvl != 0)
			{
				// Each case adds the whole part in its unit, then carries the fraction into the
				// next smaller unit by falling through with goto. For example, 1.5 YEAR adds one
				// year, then 0.5*12 = 6 months. 2.25 DAY adds two days, then 0.25*24 = 6 hours.
				switch (timeUnit)
				{
					case Constants.Units.YEAR:
						interval = interval.AddYears((int)timeIntrvl);
						timeIntrvl = timeIntrvl - (int)timeIntrvl;	// store fractions in next unit
						if (timeIntrvl == 0)	// no fraction?
							break;
						timeIntrvl = timeIntrvl*12;
						goto case Constants.Units.MONTH;
					case Constants.Units.MONTH:
						interval = interval.AddMonths((int)timeIntrvl);
						timeIntrvl = timeIntrvl - (int)timeIntrvl;
						if (timeIntrvl == 0)
							break;
						// A month fraction is scaled by the day count of the month reached so far.
						// So 0.5 MONTH gives 14 days and 12 hours when that month is February with
						// 29 days, but 15 days when it has 30 days.
						timeIntrvl = timeIntrvl*System.DateTime.DaysInMonth(interval.Year, interval.Month);
						goto case Constants.Units.DAY;
					// WEEK is converted to days inside its own case rather than by jumping to DAY.
					// Jumping to DAY would not multiply by 7.
					case Constants.Units.WEEK:
						timeIntrvl = timeIntrvl*7;
						interval = interval.AddDays((int)timeIntrvl);
						timeIntrvl = timeIntrvl - (int)timeIntrvl;
						if (timeIntrvl == 0)
							break;
						timeIntrvl = timeIntrvl*24;
						goto case Constants.Units.H;
					case Constants.Units.DAY:
						interval = interval.AddDays((int)timeIntrvl);
						timeIntrvl = timeIntrvl - (int)timeIntrvl;
						if (timeIntrvl == 0)
							break;
						timeIntrvl = timeIntrvl*24;
						goto case Constants.Units.H;
					case Constants.Units.H:
						interval = interval.AddHours((int)timeIntrvl);
						timeIntrvl = timeIntrvl - (int)timeIntrvl;
						if (timeIntrvl == 0)
							break;
						timeIntrvl = timeIntrvl*60;
						goto case Constants.Units.MIN;
					case Constants.Units.MIN:
						interval = interval.AddMinutes((int)timeIntrvl);
						timeIntrvl = timeIntrvl - (int)timeIntrvl;
						if (timeIntrvl == 0)
							break;
						timeIntrvl = timeIntrvl*60;
						goto case Constants.Units.S;
					case Constants.Units.S:
						interval = interval.AddSeconds((int)timeIntrvl);
						timeIntrvl = timeIntrvl - (int)timeIntrvl;
						if (timeIntrvl == 0)
							break;
						timeIntrvl = timeIntrvl*1000;
						goto case Constants.Units.MS;
					case Constants.Units.MS:
						// The milliseconds remainder is added as a double, so this is the last
						// step and any further fraction stays inside this call.
						interval = interval.AddMilliseconds(timeIntrvl);
						break;
					default:
						throw new Exception("TimeInterval:: Unsupported time unit!");
				}
			}
			// The stored TimeSpan is the real difference between the calendar end and the start.
			// The calendar unit is not kept in the span, so later moves of the start date must
			// call this method again.
			_interval = interval.Subtract(startdate);
		}

		// alternative constructor to be more explicit
		/// <summary>
		/// Constructor for the Time Interval. 
		/// </summary>
		/// <param name="timeIntrvl"></param>
		/// <param name="timeUnit"></param>
		/// <param name="startdate"></param>
		public TimeInterval(double timeIntrvl, Constants.Units timeUnit, DateTime startdate)
		{
			// A struct constructor must assign every field before it calls an instance method.
			// These assignments come before SetInterval for that reason, even though SetInterval
			// sets them again.
			_unit = timeUnit;
			_interval = new TimeSpan(0);
			_startdate = startdate;
			_origIntrvl = timeIntrvl;
			SetInterval(timeIntrvl,timeUnit,startdate);
		}

		/// <summary>
		/// Constructor for the CompletionTime Interval. Use only after user offset in hours, minutes etc gets added
		/// </summary>
		/// <param name="timeIntrvl"></param>
		/// <param name="timeUnit"></param>
		/// <param name="startdate"></param>
		public  TimeInterval(double timeIntrvl, int timeUnit, DateTime startdate)
		{
			_unit = (ValtaRa.Constants.Units)timeUnit;
			_interval = new TimeSpan(0);
			_startdate = startdate;
			_origIntrvl = timeIntrvl;
			SetInterval(timeIntrvl,(Constants.Units)timeUnit,startdate);
		}

		private Constants.Units EstimateUnit(TimeSpan time)
		{
			// This picks the largest unit in which the span counts at least 3 whole units. For
			// example, 100 days gives MONTH (100/30 = 3), and 50 hours gives H.
			if(((time.Days/365)>=3))
				return Constants.Units.YEAR;
			else if(((time.Days/30)>=3))
				return Constants.Units.MONTH;
			else if((time.Days>=3))
				return Constants.Units.DAY;
			else if(((time.Days*24 + time.Hours)>=3))
				return Constants.Units.H;
			else if(((time.Hours*60 + time.Minutes)>=3))
				return Constants.Units.MIN;
			else if(((time.Minutes*60 + time.Seconds)>=3))
				return Constants.Units.S;
			else return Constants.Units.MS;
		}

		/// <summary>
		/// Constructor takes start DateTime and end DateTime to calulate TimeInterval
		/// </summary>
		/// <param name="starttime"></param>
		/// <param name="endtime"></param>
		public TimeInterval(DateTime starttime, DateTime endtime)
		{
			_startdate = starttime;
			_interval = endtime.Subtract(starttime);
			// The original value must be assigned before any instance method is called. It is set
			// again below in the unit EstimateUnit picks, and a later StartDate assignment rebuilds
			// the interval from that value using that unit.
			_origIntrvl = _interval.Days;
			// This assignment is needed only because the struct field must be set before the
			// instance method EstimateUnit is called.
			_unit = Constants.Units.YEAR;
			_unit=EstimateUnit(_interval);
			_origIntrvl = (_unit == Constants.Units.YEAR || _unit == Constants.Units.MONTH) ? CalendarValue(starttime, endtime, _unit) : GetActualValue(_unit);
		}

		private static double CalendarValue(DateTime start, DateTime end, Constants.Units unit)
		{
			int years = 0;
			if (unit == Constants.Units.YEAR)
				while (start.AddYears(years + 1) <= end) years++;
			DateTime reached = start.AddYears(years);
			int months = 0;
			while (reached.AddMonths(months + 1) <= end) months++;
			reached = reached.AddMonths(months);
			double monthValue = months + end.Subtract(reached).TotalDays / DateTime.DaysInMonth(reached.Year, reached.Month);
			return unit == Constants.Units.YEAR ? years + monthValue / 12 : monthValue;
		}


		/// <summary>
		/// Get/Set the time interval
		/// </summary>
		public TimeSpan Value
		{
			get{return _interval;}
			set{_interval = value;}
		}

		/// <summary>
		/// Get/Set the display unit
		/// </summary>
		public Constants.Units DispUnit
		{
			get{return _unit;}
			set{_unit = value;}
		}

		private long GetDispValue(Constants.Units timeUnit)
		{
			// Year and month counts are taken from the calendar end date, not from the TimeSpan,
			// because a span has no month length.
			DateTime dummy = new DateTime(_startdate.Ticks); //Changed this for the milliseconds since adding the timespan causes problems
			dummy = dummy.Add(_interval); // not so nice
			// YEAR is the difference of calendar year numbers only. For example, a span from Dec
			// 2020 to Jan 2021 gives 1 year and 1 month.
			int years = dummy.Year-_startdate.Year;
			int months = (dummy.Month-_startdate.Month)+years*12;
			int hrs = _interval.Hours+_interval.Days*24;
			long mins = hrs*60L+_interval.Minutes;
			long secs = mins*60+_interval.Seconds;
			switch(timeUnit)
			{
				case Constants.Units.YEAR:
					return years;
				case Constants.Units.MONTH:
					return months;
				case Constants.Units.WEEK:
					return _interval.Days/7;
				case Constants.Units.DAY:
					return _interval.Days;
				case Constants.Units.H:
						return hrs;
				case Constants.Units.MIN:
					return mins;
				case Constants.Units.S:
					return secs;
				case Constants.Units.MS:
					// The whole-unit counts use integer parts only, and truncation drops any
					// remainder. For example, 1 day 13 hours shown in DAY gives 1.
					return secs*1000+_interval.Milliseconds;
				default:
					return 0;
			}
		}

		public long DispValue
		{
			get{return GetDispValue(_unit);}
		}

		/// <summary>
		/// Returns Actual Value of the Time Interval based on the Time unit specified.
		/// Used to add the Unit User Offset time to calculate the Completion Time of the 
		/// Calibration of the Unit.
		/// </summary>
		public double GetActualValue(Constants.Units timeUnit)
		{
			switch(timeUnit)
			{
				case Constants.Units.DAY:
					return Value.TotalDays;
				case Constants.Units.H:
					return Value.TotalHours;
				case Constants.Units.MIN:
					return Value.TotalMinutes;
				case Constants.Units.S:
					return Value.TotalSeconds;
				case Constants.Units.MS:
					return Value.TotalMilliseconds;
				default:
					return 0;
			}
		}

		/// <summary>
		/// Returns the end of Period.
		/// </summary>
		/// <param name="beginOfPeriod">starting time of the period</param>
		/// <returns>Returns DateTime of the end of the period given the starting date</returns>
		public DateTime EndOfPeriod(DateTime beginOfPeriod)
		{
			// argh!! structs are passed by value. need to instantiate memory for DateTime
			DateTime interval = new DateTime(beginOfPeriod.Ticks);
			return interval.Add(_interval);
		}

		// use a new variable here since the base const returns simple value and not TimeInterval
		/// <summary>
		/// Get/Set the Start Date
		/// </summary>
		public DateTime StartDate
		{
			get { return _startdate; }
			set 
			{ 
				// The start date is set before rebuilding because SetInterval recomputes the span
				// from the original value and unit at the new start. So a month interval keeps
				// calendar months rather than the old tick count.
				_startdate = value; 
				SetInterval(_origIntrvl, _unit, _startdate);
			}
		}

		public DateTime EndDate
		{
			get{return EndOfPeriod(_startdate);}
			// Setting the end changes only the span. The original value and unit stay as they
			// were, so a later StartDate assignment recomputes from them and discards this end.
			set{_interval = value.Subtract(_startdate);}
		}

		public string	ToString(Constants.Units timeUnit)
		{
			return GetDispValue(timeUnit).ToString();
		}

		public override string ToString()
		{
			return GetDispValue(_unit).ToString();
		}

		/// <summary>
		/// A TimeSpan is also accepted, so an interval can be compared to a plain span. Only the
		/// span takes part; start date and unit are ignored.
		/// </summary>
		public int CompareTo(object obj)
		{
			if(obj is TimeInterval)
				return _interval.CompareTo(((TimeInterval) obj)._interval);
			else if(obj is TimeSpan)
				return _interval.CompareTo(obj);
			else 
				throw(new ArgumentException("TimeInterval::CompareTo(obj) is not the same type as this instance!"));
		}
		/// <summary>
		/// Any other type makes CompareTo throw, and that is turned into false here. So equality
		/// never throws.
		/// </summary>
		public override bool Equals(Object o)
		{
			try
			{
				if(CompareTo(o)==0)
					return true;
			}
			catch
			{
				return false;
			}
			return false;
		}
		
		/// <summary>
		/// The hash uses only the span, to match CompareTo. Equal spans with different start dates
		/// count as equal.
		/// </summary>
		public override int GetHashCode()
		{
			return _interval.GetHashCode();
		}

		public static bool operator ==(TimeInterval int1, TimeInterval int2)
		{
			return int1.Equals(int2);
		}

		public static bool operator != (TimeInterval int1, TimeInterval int2)
		{
			if(int1.Equals(int2))
				return false;
			return true;
		}

		public static implicit operator TimeSpan(TimeInterval interval)
		{
			return interval._interval;
		}

		#region xml-serialization
		/// <summary>
		/// When Value is "P", the span is rebuilt from Interval read as milliseconds. Otherwise it
		/// is parsed as an XML duration.
		/// </summary>
		public TimeInterval(XmlTextReader xmlRd)
		{
			_origIntrvl = XmlConvert.ToDouble(xmlRd.GetAttribute("Interval"));
			if(xmlRd.GetAttribute("Value")=="P")
				_interval = new TimeSpan(0,0,0,0,(int)(this._origIntrvl));
			else
				_interval = XmlConvert.ToTimeSpan(xmlRd.GetAttribute("Value"));
			_startdate = XmlConvert.ToDateTime(xmlRd.GetAttribute("StartDate"),XmlDateTimeSerializationMode.Unspecified);
			_unit = (Constants.Units)CFHelpers.ParseEnum(typeof(Constants.Units),xmlRd.GetAttribute("DispUnit"));
			// EndDate is applied last because its setter subtracts _startdate. The span read from
			// the file is replaced by EndDate minus StartDate.
			EndDate =  XmlConvert.ToDateTime(xmlRd.GetAttribute("EndDate"),XmlDateTimeSerializationMode.Unspecified);
		}

		internal void WriteValues(XmlTextWriter xmlWr)
		{
			xmlWr.WriteStartElement(this.GetType().Name.ToString());
			// Writing the original value as well as the span lets the reader restore both the
			// calendar value and the exact span.
			xmlWr.WriteAttributeString("Interval",	XmlConvert.ToString(_origIntrvl));
			xmlWr.WriteAttributeString("Value",	XmlConvert.ToString(_interval));
			xmlWr.WriteAttributeString("StartDate",	XmlConvert.ToString(_startdate,XmlDateTimeSerializationMode.Unspecified));
			xmlWr.WriteAttributeString("DispUnit",	_unit.ToString());
			xmlWr.WriteAttributeString("EndDate",	XmlConvert.ToString(this.EndDate,XmlDateTimeSerializationMode.Unspecified));
			xmlWr.WriteEndElement();
		}
		#endregion
	}

	/// <summary>
	/// Calibrator Identifier class
	/// </summary>
	[Serializable]
	public class CalibratorID 
	{
		string	manufacturer;
		string modelID;
		string	serialNumber;
		/// <summary>
		/// Constructor for datdefxml
		/// </summary>
		public CalibratorID ()
		{
		}
		/// <summary>
		/// Constructor which takes model and serial number as argument.
		/// This constructor is used only for comparing. 
		/// </summary>
		/// <param name="modelID"></param>
		/// <param name="serialNumber"></param>
		public CalibratorID(string modelID,string serialNumber)
		{
			// This two-argument form leaves manufacturer empty. Equals treats an empty
			// manufacturer on the compared side as a wildcard.
			this.manufacturer = ""; // not supported on DB
			this.modelID = modelID;
			this.serialNumber = serialNumber;
		}
		public CalibratorID(string manufacturer, string modelID, string serialNumber )
		{
			this.manufacturer = manufacturer;
			this.modelID = modelID;
			this.serialNumber = serialNumber;
		}

		/// <summary>
		/// Manufacturer
		/// </summary>
		public string Manufacturer
		{
			get{ return manufacturer; }
			set{ manufacturer = value; }
		}
		/// <summary>
		/// Calibrator's model property
		/// </summary>
		public string ModelID
		{
			get{return modelID;}
			set{modelID=value;}
		}

		/// <summary>
		/// Calibrator's serial number property
		/// </summary>
		public string SerialNumber
		{
			get{return serialNumber;}
			set{serialNumber=value;}
		}
		public override string ToString()
		{
			// if model or serial are not set return the one that is set 
			// or "" if none of them
			string result = "";
			if( modelID != null )
			{
				result += modelID;
				// if model and serial are set return both
				if( serialNumber != null )
					result = result + " : " + serialNumber;
			}
			else if( serialNumber != null )
			{
				result += serialNumber;
			}
			return result;
		}

		/// <summary>
		/// The comparison is not symmetric. Only the argument's empty or null manufacturer matches
		/// any manufacturer, while model and serial must match exactly, with null equal only to
		/// null.
		/// </summary>
		public override bool Equals(object obj)
		{
			if(obj is CalibratorID)
			{
				// be conservative. if one of the manufacturer is null/empty or blank
				// really compare - match is true
				if( ((CalibratorID)obj).manufacturer != null &&
					((CalibratorID)obj).manufacturer != "" &&
					((CalibratorID)obj).manufacturer != manufacturer )
					return false;
				// model match?
				if( ((CalibratorID)obj).modelID != this.modelID )
					return false;
				// serial no match?
				if( ((CalibratorID)obj).serialNumber != this.serialNumber )
					return false;

				return true;
			}
			else
				return false;
		}
		
		public override int GetHashCode()
		{
			// The hash is the reference hash. So instances that Equals calls equal can hash
			// differently, and hash-based lookups by value will miss.
			return base.GetHashCode ();
		}

		#region xml-serialization
		public CalibratorID(XmlTextReader xmlRd)
		{
			Manufacturer = xmlRd.GetAttribute("Manufacturer");
			this.ModelID = xmlRd.GetAttribute("ModelID");
			this.SerialNumber = xmlRd.GetAttribute("SerialNumber");
		}

		internal void WriteValues(XmlTextWriter xmlWr)
		{
			xmlWr.WriteStartElement(this.GetType().Name);
			xmlWr.WriteAttributeString("Manufacturer",	Manufacturer);
			xmlWr.WriteAttributeString("ModelID",	ModelID);
			xmlWr.WriteAttributeString("SerialNumber",	SerialNumber);
			xmlWr.WriteEndElement();
		}
		#endregion
	}

	/// <summary>
	/// CalrModel class which defines each individual Calibrator's model.
	/// </summary>
	[Serializable]
	public class CalrModel:IComparable
	{
		// DB code in this class since adding a nullable type messed up a lot
		int			_dbModelCode;

		/// <summary>
		/// Model code property.
		/// </summary>
		[CLSCompliant(false)]
		protected uint		_modelCode;
		/// <summary>
		/// model nickname
		/// </summary>
		[CLSCompliant(false)]
		protected string	_model;
		/// <summary>
		/// Manufacturer property.
		/// </summary>
		[CLSCompliant(false)]
		protected string	_manufacturer;
		/// <summary>
		/// Hardware capability property.
		/// </summary>
		[CLSCompliant(false)]
		protected uint		_capability;
		/// <summary>
		/// Flag value to check if the calibrator is Panel version or not.
		/// </summary>
		[CLSCompliant(false)]
		protected bool		_panelVersion;

		/// <summary>
		/// Default constructor.
		/// </summary>
		public CalrModel()
		{
		}

		/// <summary>
		/// Constructor which takes id from DBase table as argument.
		/// </summary>
		/// <param name="dbCode"></param>
		public CalrModel(int dbCode)
		{
			_dbModelCode = dbCode;
		}

		/// <summary>
		/// Readonly property for dbase code.
		/// </summary>
		public int  DbModelCode 
		{ 
			get{return _dbModelCode;} 
		}

		[CLSCompliant(false)]
		public uint  ModelCode
		{
			get{return _modelCode;}
			set{_modelCode = value;}
		}
		public string Model
		{
			get{return _model;}
			set{_model=value;}
		}

		/// <summary>
		/// Property to get/set the manufacturer
		/// </summary>
		public string Manufacturer
		{
			get{return _manufacturer;}
			set{_manufacturer=value;}
		}

		[CLSCompliant(false)]
		public uint  Capability
		{
			get{return _capability;}
			set{_capability = value;}
		}

		/// <summary>
		/// Property to get/set panel version
		/// </summary>
		public bool PanelVersion
		{
			get{return _panelVersion;}
			set{_panelVersion = value;}
		}

		/// <summary>
		/// CompareTo method used.
		/// </summary>
		/// <param name="x"></param>
		/// <returns></returns>
		public int CompareTo(Object x)
		{
			// Any CalrModel, including a subclass such as Calibrator, is compared by model code.
			// Other types give -1.
			if(x is CalrModel)
			{
				CalrModel y = (CalrModel) x;
				if( this._modelCode < y._modelCode)
					return -1;
				else if( this._modelCode > y._modelCode)
					return 1;
				return 0;
			}
			else
				return -1;
		}

		public override string ToString()
		{
			StringBuilder sb = new StringBuilder();
			sb.AppendFormat( "{0, -20}", this._model );
			sb.AppendFormat( "{0, -25}", this._manufacturer );
			sb.AppendFormat( "{0,  -5}", this._panelVersion);
			sb.AppendFormat( "{0,   7}", this._dbModelCode );
			// The model code is padded to 9 digits and the capability shown as 8 hex digits. The
			// widths line up with the column widths in Header.
			sb.AppendFormat( "{0, 11:D9}", this._modelCode );
			sb.AppendFormat( "{0, 12:X8}", this._capability );
			return sb.ToString();
		}

		public static string Header()
		{
			StringBuilder sb = new StringBuilder();
			sb.AppendFormat( "{0, -20}", "Model");
			sb.AppendFormat( "{0, -25}", "Manufacturer" );
			sb.AppendFormat( "{0,  -5}", "Panel" );
			sb.AppendFormat( "{0,   7}", "Code" );
			sb.AppendFormat( "{0,  11}", "Model" );
			sb.AppendFormat( "{0,  12}", "Capability" );
			return sb.ToString();
		}

		#region xml-serialization
		protected virtual void ReadValues(XmlTextReader xmlRd)
		{
			this._model=xmlRd.GetAttribute("ModelID");
		}

		internal virtual void WriteValues(XmlTextWriter xmlWr)
		{
			xmlWr.WriteAttributeString("ModelID", this._model);
		}
		# endregion
	}

	/// <summary>
	/// Calibrator List class which can hold multiple instances of Calibrator type.
	/// </summary>
	[Serializable]
	public class CalrModelsList:System.Collections.CollectionBase
	{
		/// <summary>
		/// Identifer for the Default Calibrator
		/// </summary>
		[CLSCompliant(false)]
		public uint DefaultCalrID;

		/// <summary>
		/// An overloaded property that gives access to the indexer property of the
		/// base class.
		/// </summary>
		public CalrModel this[int i]
		{
			get
			{ 
				// An empty list gives null rather than throwing.
				if( Count <= 0 )
					return null; // there are no calibrators in the list

				// extra stupid proof in case someone tries to index a value
				// greater than Count
				return ((CalrModel) InnerList[ i % Count ]);
			}
		}

		public CalrModel DefaultCalr
		{
			get
			{
				try
				{
					// A missing default gives an empty model rather than an error. Any other
					// EDorvelin is rethrown.
					return GetCalibrator(DefaultCalrID);
				}catch(Exceptions.EDorvelin e)
				{
					if(e.ExptnID==Exceptions.ErrCodes.CalibratorNotFound)
						return new CalrModel();
					else
						throw e;
				}
			}
		}

		/// <summary>
		/// Used to add new element/item to the list.
		/// </summary>
		/// <param name="model"></param>
		/// <returns></returns>
		public int Add(CalrModel model)
		{
			if(model!=null)
				return InnerList.Add(model);
			else 
				return -1;
		}

		/// <summary>
		/// Sots the Calibrator type items into an array list.
		/// </summary>
		public void Sort()
		{
			// The sort uses CalrModel.CompareTo, so the list is ordered by model code.
			InnerList.Sort();
		}

		/// <summary>
		/// Get Calibrator method that checks if a passed Calibrator code exists in the list.
		/// </summary>
		/// <param name="calrID"></param>
		/// <returns>Calibrator Object, if exists</returns>
		[CLSCompliant(false)]
		public CalrModel GetCalibrator(uint calrID)
		{
			// The list is sorted on every lookup because BinarySearch needs sorted input. Items
			// added after the last sort would otherwise be missed.
			InnerList.Sort();
			// A plain CalrModel probe compares by model code against any subclass instance such
			// as Calibrator.
			CalrModel refCalr = new CalrModel();
			refCalr.ModelCode = calrID;
			int index = InnerList.BinarySearch(refCalr);
			if(index <0)
				throw new Exceptions.EDorvelin(Exceptions.ErrCodes.CalibratorNotFound);

			return this[index];
		}

		public override string ToString()
		{
			StringBuilder sb = new StringBuilder();
			foreach(CalrModel calr in this)
			{
				sb.Append(calr.ToString());
				sb.Append("\n");
			}
			return sb.ToString();
		}
	}

	/// <summary>
	/// Calibrator class for GaugeCalSoft
	/// </summary>
	[Serializable]
    
   	public class Calibrator:CalrModel, IConvertible
	{
		private int		_dbCalrCode;
		private string	_serialNbr;
		private string	_embdSoftVersion;
		private uint	_options;
		private uint	_memory;
		private string  _assetNbr;
		private string	_certification;
        private CalnIntrvl _dueCaln;
        /// <summary>
        /// This only changes the ToString layout, and it is not copied by the copy constructor.
        /// </summary>
        internal Constants.CalibratorSortOrder _calibratorSortOrder = Constants.CalibratorSortOrder.MODEL;

		[XmlArrayItem(Type = typeof(DAModule)),
		 XmlArrayItem(Type = typeof(DigitalPort)),
		 XmlArrayItem(Type = typeof(ModuleModel)),
		 XmlArrayItem(Type = typeof(Module)),
		 XmlArrayItem(Type = typeof(RefSensor)),
		 XmlArrayItem(Type = typeof(RefXMTR)),
		 XmlArrayItem(Type = typeof(MeasModule)),
		 XmlArrayItem(Type = typeof(CntrlDev))]		 
		public CalrModulesList IOModules = new CalrModulesList();


		/// <summary>
		/// Default constructor.
		/// </summary>
		public Calibrator()
		{
		}

		/// <summary>
		/// Copy constructor.
		/// </summary>
		/// <param name="calr"></param>
		public Calibrator(Calibrator calr)
		{
			this._assetNbr			= calr._assetNbr;
			this._capability		= calr._capability;
			this._certification		= calr._certification;
			this._dbCalrCode		= calr._dbCalrCode;
			// The copy shares the same interval object and module list with the source. Changes
			// made through one show in the other.
			this._dueCaln			= calr._dueCaln;
			this._embdSoftVersion	= calr._embdSoftVersion;
			this._manufacturer		= calr._manufacturer;
			this._memory			= calr._memory;
			this._model				= calr._model;
			this._modelCode			= calr._modelCode;
			this._options			= calr._options;
			this._panelVersion		= calr._panelVersion;
			this._serialNbr			= calr._serialNbr;
			// _dbModelCode is not copied, so the copy's DbModelCode is 0.
			this.IOModules = calr.IOModules;
		}

		/// <summary>
		/// Constructor which takes codes for both Calibrator and Dbase as arguments..
		/// </summary>
		/// <param name="dbCalrCode"></param>
		/// <param name="dbModelCode"></param>
		public Calibrator(int dbCalrCode, int dbModelCode):base(dbModelCode)
		{
			_dbCalrCode = dbCalrCode;
		}

		/// <summary>
		/// Readonly property giving access to Dbase id.
		/// </summary>
		public int	DbCalrCode
		{
			get{return _dbCalrCode;}
		}

		/// <summary>
		/// Property to get/set Serial number.
		/// </summary>
		public string SerialNbr
		{
			get{return _serialNbr;}
			set{_serialNbr = value;}
		}

		/// <summary>
		/// Property to get/set Embedded software version.
		/// </summary>
		public string EmbdSoftVersion
		{
			get{return _embdSoftVersion;}
			set{_embdSoftVersion = value;}
		}

		/// <summary>
		/// Property to get/set options.
		/// </summary>
		[CLSCompliant(false)]
		public uint Options
		{
			get{return _options;}
			set{_options = value;}
		}

		/// <summary>
		/// Property to get/set Memory count.
		/// </summary>
		[CLSCompliant(false)]
		public uint Memory
		{
			get{return _memory;}
			set{_memory = value;}
		}
		
		/// <summary>
		/// Property to get/set Asset Number.
		/// </summary>
		public string AssetNbr
		{
			get{return _assetNbr;}
			set{_assetNbr = value;}
		}

		/// <summary>
		/// Property to get/set Certification number.
		/// </summary>
		public string Certification
		{
			get{return _certification;}
			set{_certification = value;}
		}

		/// <summary>
		/// Property to get/set Calibration Interval
		/// </summary>
		public CalnIntrvl DueCaln
		{
			get{return _dueCaln;}
			set{_dueCaln = value;}
		}

		public bool IsCalibratorOrModuleCalibrationOverdue(DateTime date)
		{
			// Only the database due date decides the calibrator's own overdue status. Modules
			// marked External are skipped.
			if ((DueCaln != null) && (DueCaln.IsDueDatabase(date) == Constants.CalnDueStat.Must))
			{
				return true;
			}
			foreach (Module mod in IOModules)
			{
				if (!mod.External && mod.IsModuleCalibrationOverdue(date))
				{
					return true;
				}
			}
			return false;
		}

		public override string ToString()
		{
			// With no serial number, the model alone is returned, or an empty string when the
			// model is null too.
			if(_serialNbr==null)
				if(Model==null)
					return "";
				else return Model;
			
			if(_calibratorSortOrder==ValtaRa.Constants.CalibratorSortOrder.SERIALNUMBER)
				return _serialNbr.ToString()+":"+Model;
			else 
				return Model+" ["+_serialNbr.ToString()+"]";
		}

	#region IConvertible Members

		public TypeCode GetTypeCode()
		{
			return TypeCode.Object;
		}

		public string ToString(IFormatProvider provider)
		{
			return this.ToString ();
		}

		bool IConvertible.ToBoolean(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Calibrator to boolean");
		}

		char IConvertible.ToChar(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast Decimal Char");
		}

		sbyte IConvertible.ToSByte(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Calibrator to SByte");
		}

		byte IConvertible.ToByte(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Calibrator to Byte");
		}

		short IConvertible.ToInt16(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Calibrator to Int16");
		}

		ushort IConvertible.ToUInt16(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Calibrator to UInt16");
		}

		int IConvertible.ToInt32(IFormatProvider provider)
		{
			// Converting to Int32 yields the database calibrator code. This is the only numeric
			// conversion supported.
			return _dbCalrCode;
		}

		uint IConvertible.ToUInt32(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Calibrator to UInt32");
		}

		long IConvertible.ToInt64(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Calibrator to UInt64");
		}

		ulong IConvertible.ToUInt64(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Calibrator to UInt64");
		}

		float IConvertible.ToSingle(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Calibrator to Single");
		}

		double IConvertible.ToDouble(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Calibrator to Double");
		}

		decimal IConvertible.ToDecimal(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Calibrator to Decimal");
		}

		DateTime IConvertible.ToDateTime(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Calibrator to DateTime");
		}

		object IConvertible.ToType(Type type,IFormatProvider provider)
		{
			if(type==typeof(CalibratorID))
				return this.GetCalibratorID();
			else if(this.GetType()==type)
				return (this);
			else
				throw new InvalidCastException("Invalid Cast from Calibrator to"+type.ToString());
		}
		#endregion

		public override bool Equals(object obj)
		{
			if(obj is Calibrator)
			{
				// be conservative. if one of the manufacturer is null/empty or blanks
				// do real comparison - match is true
				if( ((Calibrator)obj).GetCalibratorID().Manufacturer == null || 
					((Calibrator)obj).GetCalibratorID().Manufacturer == "" ||
					(((Calibrator)obj).GetCalibratorID().Manufacturer != null &&
					((Calibrator)obj).GetCalibratorID().Manufacturer != "" &&
					((Calibrator)obj).GetCalibratorID().Manufacturer == this.GetCalibratorID().Manufacturer)) 
				{
				// model match?
					if( ((Calibrator)obj).GetCalibratorID().ModelID == this.GetCalibratorID().ModelID )
					// serial no match
						return ((((Calibrator)obj).GetCalibratorID().SerialNumber == this.GetCalibratorID().SerialNumber));
				}
				return false;
			}
			// Calibrator to CalibratorID comparison
			else if(obj is CalibratorID)
				return GetCalibratorID().Equals(obj);
			else
				return false;
		}
		
		public override int GetHashCode()
		{
			return base.GetHashCode ();
		}

		public CalibratorID	GetCalibratorID()
		{
			return new CalibratorID(this._manufacturer, Model, SerialNbr);
		}

		#region xml-serialization
		public Calibrator(XmlTextReader xmlRd)
		{
			// The base reader sets only _model from ModelID. The other model fields stay at their
			// defaults.
			base.ReadValues(xmlRd);
			_manufacturer = xmlRd.GetAttribute("Manufacturer");
			SerialNbr = xmlRd.GetAttribute("SerialNumber");
			Certification = xmlRd.GetAttribute("Certification");
			
			// The due interval is built only when all three attributes are present and non-empty.
			// Otherwise _dueCaln stays null and DueDateDatabase below is ignored.
			if((xmlRd.GetAttribute("LastCalnDate")!=null)&&(xmlRd.GetAttribute("LastCalnDate")!="")&&
				(xmlRd.GetAttribute("CalibrationInterval")!=null)&&(xmlRd.GetAttribute("CalibrationInterval")!="")&&
				(xmlRd.GetAttribute("IntervalUnit")!=null)&&(xmlRd.GetAttribute("IntervalUnit")!=""))
			{
				_dueCaln = new CalnIntrvlFixed(
					XmlConvert.ToDateTime(xmlRd.GetAttribute("LastCalnDate"),XmlDateTimeSerializationMode.Unspecified),
					XmlConvert.ToInt32	(xmlRd.GetAttribute("CalibrationInterval")),
					(Constants.Units)/* enum casting won't work*/CFHelpers.ParseEnum(typeof(Constants.Units),xmlRd.GetAttribute("IntervalUnit")));
				// The stored DueDate is assigned over the value the interval constructor computes.
				// It must be present here, or ToDateTime fails on a null.
				_dueCaln.DueDate = XmlConvert.ToDateTime(xmlRd.GetAttribute("DueDate"),XmlDateTimeSerializationMode.Unspecified);
			}
			
			if((_dueCaln!=null)&&(xmlRd.GetAttribute("DueDateDatabase")!=null) && (xmlRd.GetAttribute("DueDateDatabase")!=""))
				_dueCaln.DueDateDatabase = XmlConvert.ToDateTime(xmlRd.GetAttribute("DueDateDatabase"),XmlDateTimeSerializationMode.Unspecified);

			IOModules = new CalrModulesList (xmlRd);
		}

		internal override void WriteValues(XmlTextWriter xmlWr)
		{
			xmlWr.WriteStartElement(this.GetType().Name.ToString());
			base.WriteValues(xmlWr);
			xmlWr.WriteAttributeString("Manufacturer",this._manufacturer);
			xmlWr.WriteAttributeString("SerialNumber", this._serialNbr);
			xmlWr.WriteAttributeString("Certification", this._certification);
			// MinValue marks an unset date, and such dates are written as empty attributes. Every
			// attribute is always written, so readers find the full set.
			DateTime dummy = DateTime.MinValue; // always write dummy values on folks back side!!
			if(_dueCaln!=null)
			{
				if(!_dueCaln.LastCalnDate.Equals(dummy))
					xmlWr.WriteAttributeString("LastCalnDate", XmlConvert.ToString(_dueCaln.LastCalnDate,"yyyy-MM-ddTHH:mm:ss"));
				else xmlWr.WriteAttributeString("LastCalnDate","");
			}
			else xmlWr.WriteAttributeString("LastCalnDate","");

			// The interval is written as its display count in its unit, so a fraction of a unit is
			// lost when written. An undefined unit or a zero count writes empty attributes, and
			// the reader then skips the whole interval.
			if( (_dueCaln!=null) && (!_dueCaln.IntervalUnit.Equals(Constants.Units.UNDEFINED)) &&  (!(_dueCaln.DispValue==0)))
			{
				xmlWr.WriteAttributeString("CalibrationInterval", _dueCaln.DispValue.ToString ());
				xmlWr.WriteAttributeString("IntervalUnit", _dueCaln.IntervalUnit.ToString());
			}
			else 
			{
				xmlWr.WriteAttributeString("CalibrationInterval","");
				xmlWr.WriteAttributeString("IntervalUnit", "");
			}

			if(_dueCaln!=null)
			{
				if(!_dueCaln.DueDate.Equals(dummy))
					xmlWr.WriteAttributeString("DueDate", XmlConvert.ToString(_dueCaln.DueDate,("yyyy-MM-ddTHH:mm:ss")));
				else xmlWr.WriteAttributeString("DueDate","");
			}
			else xmlWr.WriteAttributeString("DueDate","");

			if(_dueCaln!=null)
			{
				if(!_dueCaln.DueDateDatabase.Equals(dummy))
					xmlWr.WriteAttributeString("DueDateDatabase", XmlConvert.ToString(_dueCaln.DueDateDatabase, "yyyy-MM-ddTHH:mm:ss"));
				else xmlWr.WriteAttributeString("DueDateDatabase", "");
			}
			else xmlWr.WriteAttributeString("DueDateDatabase", "");
			
			// The modules are written as child elements after all the attributes, because XML
			// attributes must come before any child content.
			IOModules.WriteValues(xmlWr);
			xmlWr.WriteEndElement();		
		}
		#endregion
	}

}
