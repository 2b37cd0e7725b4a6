/*
 * Serves as the abstract base for instrument modules. It pairs a ModuleModel, built from the model
 * database code, with a serial number, calibration-lab and certification text, and an optional
 * calibration interval. The interval drives both the overdue check and the due column of the
 * fixed-width listing, whose columns are given by ListHeader. Identity comes from manufacturer,
 * model and serial, and equality, hashing, GetModuleID and IConvertible.ToType all build on those
 * three values. The XML constructor reads the same attribute names that WriteValues writes, so a
 * module written out can be read back into the current element's reader.
 */
using System;
using System.Xml;
using ValtaRa.Constants;

namespace ValtaRa
{
	/// <summary>
	/// Summary description for Module.
	/// </summary>
	[Serializable]
	public abstract class Module : DAModule, IConvertible
	{
		//general parameters of instruments
		ModuleModel _model;
		string _serialNbr;
		string _calnLabs;
		string _certification;
		//_dueCaln will be used to determine when the next calibration is due.
		//Database I/O will save the calibration dates to it from db and save its
		//dates to db.
		CalnIntrvl _dueCaln;

		/// <summary>
		/// The module code goes to the base class and the model code becomes a new ModuleModel, so
		/// _model is set from construction on; External, ToString, GetModuleID and WriteValues all
		/// read it without a null check.
		/// </summary>
		public Module(int dbCodeModule, int dbCodeModel):base(dbCodeModule)
		{
			_model = new ModuleModel(dbCodeModel);
		}

		public ModuleModel Model
		{
			get{return _model;}
			set{_model = value;}
		}
		public string SerialNbr
		{
			get{return _serialNbr;}
			set{_serialNbr = value;}
		}
		/// <summary>
		/// Read-only here because it belongs to the model; the XML constructor sets it through
		/// _model.External.
		/// </summary>
		public bool External
		{
			get{return _model.External;}
		}
		public string CalnLabs
		{
			get{return _calnLabs;}
			set{_calnLabs = value;}
		}
		public string Certification
		{
			get{return _certification;}
			set{_certification = value;}
		}
		public CalnIntrvl DueCaln
		{
			get{return _dueCaln;}
			set{_dueCaln = value;}
		}

		/// <summary>
		/// This function will determine whether the module is overdue
		/// for calibration for the specified date.
		/// If _dueCaln is null, then returns false.
		/// </summary>
		public bool IsModuleCalibrationOverdue(DateTime date)
		{
			// Only CalnDueStat.Must counts as overdue, and it is judged by IsDueDatabase, not
			// IsDue; any other status, or no interval, gives false.
			if(_dueCaln != null && _dueCaln.IsDueDatabase(date) == CalnDueStat.Must)
			{
				return true;
			}
			return false;
		}

		/// <summary>
		/// With no serial number this gives the model name, or "" when that is null too; with a
		/// serial it gives "Model : Serial", and a null model then yields " : Serial".
		/// </summary>
		public override string ToString()
		{
			if(_serialNbr == null)
			{
				if(_model.Model == null)
					return "";
				else
					return _model.Model;
			}
			else
				return _model.Model + " : " + _serialNbr;
		}
		/// <summary>
		/// Builds one listing row whose columns line up with ListHeader (serial, labs and
		/// certification 15 wide, due state 10). The due state is judged for today with IsDue, and
		/// NotNeed is shown when there is no interval.
		/// </summary>
		public override string ToString(int n)
		{
			System.Text.StringBuilder strBld = new System.Text.StringBuilder();
			strBld.Append(_model.ToString(n) + "  ");
			strBld.Append(base.ToString(n) + "  ");
			strBld.AppendFormat("{0, -15}",_serialNbr);
			strBld.AppendFormat("{0, -15}",_calnLabs);
			strBld.AppendFormat("{0, -15}",_certification);
			if(_dueCaln != null)
				strBld.AppendFormat("{0, -10}",_dueCaln.IsDue(DateTime.Today));
			else
				strBld.AppendFormat("{0, -10}",CalnDueStat.NotNeed);
			return strBld.ToString();
		}
		/// <summary>
		/// Uses the same widths and order as ToString(int), so rows printed under this header line
		/// up.
		/// </summary>
		public static string ListHeader()
		{
			System.Text.StringBuilder strBld = new System.Text.StringBuilder();
			strBld.Append(ModuleModel.ListHeader() + "  ");
			strBld.Append(DAModule.ListHeader() + "  ");
			strBld.AppendFormat("{0, -15}","S/N");
			strBld.AppendFormat("{0, -15}","Caln Labs");
			strBld.AppendFormat("{0, -15}","Certification");
			strBld.AppendFormat("{0, -10}","Next Caln");
			return strBld.ToString();
		}

		#region IConvertible Members

		public TypeCode GetTypeCode()
		{
			return TypeCode.Object;
		}
		public string ToString(IFormatProvider provider)
		{
			return ToString();
		}
		bool IConvertible.ToBoolean(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Module to boolean");
		}
		char IConvertible.ToChar(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast Module to Char");
		}
		sbyte IConvertible.ToSByte(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Module to SByte");
		}
		byte IConvertible.ToByte(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Module to Byte");
		}
		short IConvertible.ToInt16(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Module to Int16");
		}
		ushort IConvertible.ToUInt16(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Module to UInt16");
		}
		/// <summary>
		/// This is the only numeric conversion that succeeds, so Convert.ToInt32(module) yields
		/// DbCode; every other primitive conversion throws InvalidCastException.
		/// </summary>
		int IConvertible.ToInt32(IFormatProvider provider)
		{
			return DbCode;
		}
		uint IConvertible.ToUInt32(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Module to UInt32");
		}
		long IConvertible.ToInt64(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Module to UInt64");
		}
		ulong IConvertible.ToUInt64(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Module to UInt64");
		}
		float IConvertible.ToSingle(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Module to Single");
		}
		double IConvertible.ToDouble(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Module to Double");
		}
		decimal IConvertible.ToDecimal(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Module to Decimal");
		}
		DateTime IConvertible.ToDateTime(IFormatProvider provider)
		{
			throw new InvalidCastException("Invalid Cast from Module to DateTime");
		}
		/// <summary>
		/// A ModuleID request is answered by GetModuleID. A request for the module's own class or
		/// any base class returns the module itself, so a RefSensor asked for MeasModule returns
		/// itself. IsSubclassOf is false for interfaces, so those requests throw.
		/// </summary>
		object IConvertible.ToType(Type type, IFormatProvider provider)
		{
			if(type == typeof(ValtaRa.ModuleID))
				return GetModuleID();
			else if(GetType() == type)
				return this;
			else if(GetType().IsSubclassOf(type))
				return this;
			else
				throw new InvalidCastException("Invalid Cast from Module to" + type.ToString());
		}

		#endregion
		
		/// <summary>
		/// Returns a ModuleID instance comprised of the Manufacturer, Model,
		/// and SerialNbr (this module).
		/// </summary>
		public ModuleID GetModuleID()
		{
			// Builds a fresh ModuleID on every call, and Equals calls it several times per
			// comparison.
			return new ModuleID(_model.Manufacturer,_model.Model,_serialNbr);
		}

		public override bool Equals(object obj)
		{
			// When the argument's manufacturer is null or empty, it matches any manufacturer;
			// otherwise both manufacturers must match, and then model and serial must both be
			// equal. A blank manufacturer on this instance does not act as a wildcard, so the
			// outcome can depend on which module is the argument. A ModuleID argument is compared
			// through ModuleID.Equals.
			if(obj is Module)
				if(((Module)obj).GetModuleID().Manufacturer == null || ((Module)obj).GetModuleID().Manufacturer == "" || (((Module)obj).GetModuleID().Manufacturer != null && ((Module)obj).GetModuleID().Manufacturer != "" && ((Module)obj).GetModuleID().Manufacturer == GetModuleID().Manufacturer))
					if(((Module)obj).GetModuleID().ModelID == GetModuleID().ModelID)
						return ((Module)obj).GetModuleID().SerialNumber == GetModuleID().SerialNumber;
					else
						return false;
				else
					return false;
			else if (obj is ModuleID)
				return GetModuleID().Equals(obj);
			else
				return false;
		}

		public override int GetHashCode()
		{
			// Manufacturer is left out because Equals can treat an empty manufacturer as matching any.
			int hash = (_model.Model == null) ? 0 : _model.Model.GetHashCode();
			// XORs the model and serial hashes, with null counting as 0, so modules that Equals
			// matches on model and serial get the same hash.
			return hash ^ ((_serialNbr == null) ? 0 : _serialNbr.GetHashCode());
		}





		#region XML Serialization and Deserialization
		/// <summary>
		/// Starts from NOT_EXISTS for both database codes, then fills fields from the attributes of
		/// the element the reader is on; a missing string attribute leaves that field null.
		/// </summary>
		public Module(XmlTextReader xmlRd):this(Constants.DbValue.NOT_EXISTS,Constants.DbValue.NOT_EXISTS)
		{
			_model.Manufacturer = xmlRd.GetAttribute("Manufacturer");
			_model.Model = xmlRd.GetAttribute("ModelID");
			_serialNbr = xmlRd.GetAttribute("SerialNumber");
			_certification = xmlRd.GetAttribute("Certification");
			// External and ExcludeUncertainty are only overwritten when their attribute exists;
			// otherwise the ModuleModel value stays.
			if(xmlRd.GetAttribute("External") != null)
				_model.External = XmlConvert.ToBoolean(xmlRd.GetAttribute("External"));
			// An interval is built only when all three attributes are non-empty. WriteValues
			// writes empty strings when there is no interval, so such a module reads back with a
			// null DueCaln. DueDate is then parsed without a check and must hold a valid date.
			if(xmlRd.GetAttribute("LastCalnDate") != null && xmlRd.GetAttribute("LastCalnDate") != "" &&
				xmlRd.GetAttribute("CalibrationInterval") != null && xmlRd.GetAttribute("CalibrationInterval") != "" &&
				xmlRd.GetAttribute("IntervalUnit") != null && xmlRd.GetAttribute("IntervalUnit") != "")
			{
				_dueCaln = new CalnIntrvlFixed(XmlConvert.ToDateTime(xmlRd.GetAttribute("LastCalnDate"),XmlDateTimeSerializationMode.Unspecified),
					XmlConvert.ToInt32(xmlRd.GetAttribute("CalibrationInterval")),(Units)CFHelpers.ParseEnum(typeof(Units),xmlRd.GetAttribute("IntervalUnit")));
				_dueCaln.DueDate = XmlConvert.ToDateTime(xmlRd.GetAttribute("DueDate"),XmlDateTimeSerializationMode.Unspecified);
			}
			// DueDateDatabase is applied only when an interval exists and the attribute is
			// non-empty.
			if(_dueCaln != null)
				if(xmlRd.GetAttribute("DueDateDatabase") != null && xmlRd.GetAttribute("DueDateDatabase") != "")
					_dueCaln.DueDateDatabase = XmlConvert.ToDateTime(xmlRd.GetAttribute("DueDateDatabase"),XmlDateTimeSerializationMode.Unspecified);
			if(xmlRd.GetAttribute("ExcludeUncertainty") != null)
				_model.ExcludeUncertainty = XmlConvert.ToBoolean(xmlRd.GetAttribute("ExcludeUncertainty"));
		}
		#endregion


		/// <summary>
		/// The element is named after the runtime type, for example "RefSensor", and attribute
		/// names match the XML constructor.
		/// </summary>
		internal void WriteValues(XmlTextWriter xmlWr)
		{
			//write beginning of this module
			xmlWr.WriteStartElement(this.GetType().Name.ToString());

			xmlWr.WriteAttributeString("Manufacturer", _model.Manufacturer);
			xmlWr.WriteAttributeString("ModelID", _model.Model);
			xmlWr.WriteAttributeString("SerialNumber", _serialNbr);
			xmlWr.WriteAttributeString("Certification", _certification);
			xmlWr.WriteAttributeString("External", XmlConvert.ToString(_model.External));
			DateTime dtTemp = DateTime.MinValue;
			// Dates use the yyyy-MM-ddTHH:mm:ss format, and DateTime.MinValue is written as "",
			// which the reader skips.
			if(_dueCaln != null && !_dueCaln.LastCalnDate.Equals(dtTemp))
				xmlWr.WriteAttributeString("LastCalnDate", XmlConvert.ToString(_dueCaln.LastCalnDate,"yyyy-MM-ddTHH:mm:ss"));
			else
				xmlWr.WriteAttributeString("LastCalnDate", "");
			// Interval and unit are written only when the unit is defined and DispValue is
			// nonzero; otherwise both are "", which the reader treats as no interval.
			if(_dueCaln != null && !_dueCaln.IntervalUnit.Equals(Units.UNDEFINED) && _dueCaln.DispValue != 0)
			{
				xmlWr.WriteAttributeString("CalibrationInterval", _dueCaln.DispValue.ToString());
				xmlWr.WriteAttributeString("IntervalUnit", _dueCaln.IntervalUnit.ToString());
			}
			else
			{
				xmlWr.WriteAttributeString("CalibrationInterval", "");
				xmlWr.WriteAttributeString("IntervalUnit", "");
			}
			if(_dueCaln != null && !_dueCaln.DueDate.Equals(dtTemp))
				xmlWr.WriteAttributeString("DueDate", XmlConvert.ToString(_dueCaln.DueDate,"yyyy-MM-ddTHH:mm:ss"));
			else
				xmlWr.WriteAttributeString("DueDate", "");
			if(_dueCaln != null && !_dueCaln.DueDateDatabase.Equals(dtTemp))
				xmlWr.WriteAttributeString("DueDateDatabase", XmlConvert.ToString(_dueCaln.DueDateDatabase,"yyyy-MM-ddTHH:mm:ss"));
			else
				xmlWr.WriteAttributeString("DueDateDatabase", "");
			xmlWr.WriteAttributeString("ExcludeUncertainty", XmlConvert.ToString(_model.ExcludeUncertainty));

			//finish this module
			xmlWr.WriteEndElement();
		}


	} //end of class Module
} //end of namespace ValtaRa
