using System;
using System.Xml;
using System.Xml.Serialization;
using System.Text;

namespace ValtaRa
{
	/// <summary>
	/// The IOBlock class
	/// A potential partnere for an Instrument, which in turn is a DUT
	/// </summary>
	[Serializable()]
	[System.Xml.Serialization.XmlInclude(typeof(IOBlockPressure))]
	[System.Xml.Serialization.XmlInclude(typeof(IOBlockElectrical))]
	[System.Xml.Serialization.XmlInclude(typeof(IOBlockTemperature))]
	[System.Xml.Serialization.XmlInclude(typeof(IOBlockDigital))]
	[System.Xml.Serialization.XmlInclude(typeof(IOBlockPH))]
	[System.Xml.Serialization.XmlInclude(typeof(IOBlockState))]
	public abstract class IOBlock : IComparable
	{
		// Fields
		private int _dbCode;
		/// <summary>
		/// The role starts as Undefined until SetRole or ReadValues sets it.
		/// </summary>
		private ValtaRa.Constants.EntityRoles _role = ValtaRa.Constants.EntityRoles.Undefined;
		private ValtaRa.Constants.Categories _category;
		private Range _range;
		public int Signal;
		public ValtaRa.Constants.IOMethods DataIOMethod;
		/// <summary>
		/// NaN means no required resolution has been set; see RequiredResolutionDefined.
		/// </summary>
		private double _requiredResolution = Double.NaN;

		//*************************************
		public IOBlock(){}

		//*************************************
		/// <param name="dbCode">Index in the current database</param>
		/// <param name="range">Range to copy, may be null</param>
		public IOBlock(int dbCode, Range range)
		{
			// The range is copied so that later changes to the caller's Range do not affect this
			// block.
			_dbCode = dbCode; 
			if (range != null)
				_range = new Range(range);
		}


		public double RequiredResolution
		{
			get{ return _requiredResolution;} set{ _requiredResolution = value;}
		}

		public bool RequiredResolutionDefined
		{
			get
			{
				// Equals is used because NaN never compares equal with ==.
				return ! _requiredResolution.Equals(Double.NaN);
			}
		}




		/// <summary>
		/// code is the index in the current database
		/// </summary>
		public int DbCode
		{
			get{ return _dbCode;} 
		}

		/// <summary>
		/// Typically either sensor or instrument
		/// </summary>
		public ValtaRa.Constants.EntityRoles Role
		{
			get { return _role; } 
		}

		public ValtaRa.Constants.Categories Category
		{
			get{ return _category;} set{ _category = value;}
		}

		public Range Range
		{
			get{ return _range;} set{ _range = value;}
		}

		public MeasUnit Unit
		{
			// This throws when no Range has been set.
			get{ return _range.Unit;}
		}

		internal void SetRole(ValtaRa.Constants.EntityRoles role)
		{
			_role = role;
		}

		// Methods
		/// <summary>
		/// Comparison method that sorts according to Role
		/// </summary>
		/// <param name="obj">The object to compare with</param>
		/// <returns>-1, 0 or 1</returns>
		public int CompareTo(object obj)
		{
			// Sorting is by role value only, so blocks with the same role compare as equal. A
			// non-IOBlock argument, null included, always sorts first.
			if (obj is IOBlock)
			{
				IOBlock theOther = (IOBlock)obj;
				if (_role < theOther._role)
				{
					return -1;
				}
				if (_role > theOther._role)
				{
					return 1;
				}
				return 0;
			}
			return -1;
		}

		public override string ToString() 
		{
			StringBuilder str = new StringBuilder();
			str.AppendFormat("{0,  5}  ",_dbCode);
			str.AppendFormat("{0, -8}",_role);
			str.AppendFormat("{0,  4}",Signal);
			str.AppendFormat("{0,  4}",DataIOMethod);
			// base.ToString() here is object's, which gives the type name.
			str.Append(base.ToString());
			return str.ToString();
		}

		/// <summary>
		/// Implicit operator from IOBlock to Range
		/// </summary>
		/// <param name="io">Instance of IOBlock</param>
		public static implicit operator Range (IOBlock io) 
		{
			// A null IOBlock throws here, and the result is the held Range itself, not a copy.
			return io._range;
		}

	
		/// <summary>
		/// Overridable function for reading the attributes and elements
		/// </summary>
		/// <param name="xmlRd">XMLTextReader positioned to Type Element</param>
		protected virtual void ReadValues(XmlTextReader xmlRd)
		{
			// CAL POINT Attributes
			_dbCode = XmlConvert.ToInt32(xmlRd.GetAttribute("DbCode"));
			// Every attribute is required. XmlConvert throws on a missing (null) value, and Role,
			// DataIOMethod and Category are read by name.
			Signal = XmlConvert.ToInt32(xmlRd.GetAttribute("Signal"));
			_role = (ValtaRa.Constants.EntityRoles)ValtaRa.CFHelpers.ParseEnum(typeof(ValtaRa.Constants.EntityRoles),xmlRd.GetAttribute("Role"));
			DataIOMethod = (ValtaRa.Constants.IOMethods)ValtaRa.CFHelpers.ParseEnum(typeof(ValtaRa.Constants.IOMethods),xmlRd.GetAttribute("DataIOMethod"));
			_category=(ValtaRa.Constants.Categories)ValtaRa.CFHelpers.ParseEnum(typeof(ValtaRa.Constants.Categories),xmlRd.GetAttribute("Category")); 
			// The value is read through the property so that "NaN", as written by XmlConvert,
			// restores the undefined state.
			RequiredResolution = System.Xml.XmlConvert.ToDouble(xmlRd.GetAttribute("RequiredResolution"));
		}

		/// <summary>
		/// Overridable function for reading the elements
		/// </summary>
		/// <param name="xmlRd">XMLTextReader positioned to Type Element</param>
		protected virtual void ReadElements(XmlTextReader xmlRd)
		{
			// Move to the Range Element
			XmlHelpers.MoveToNext(xmlRd, typeof(Range));

			// Get a Range object; an empty Range element stands for a null range
			if (!xmlRd.IsEmptyElement)
				this.Range = new Range(xmlRd);
		}

		/// <summary>
		/// Write the Xml comprising the attribute values and elements
		/// </summary>
		/// <param name="xmlWr">The xml to write to</param>
		internal virtual void WriteValues(XmlTextWriter xmlWr)
		{
			// CALPOINTIO ATTRIBUTES
			xmlWr.WriteAttributeString("DbCode", XmlConvert.ToString(_dbCode));
			xmlWr.WriteAttributeString("Signal", XmlConvert.ToString(Signal));
			// Enums are written by name, which matches the name-based parse in ReadValues.
			xmlWr.WriteAttributeString("Role", _role.ToString());
			xmlWr.WriteAttributeString("DataIOMethod", this.DataIOMethod.ToString());
			xmlWr.WriteAttributeString("Category", _category.ToString());
			xmlWr.WriteAttributeString("RequiredResolution", XmlConvert.ToString(_requiredResolution));

			// A null range is written as an empty Range element, since ReadElements always expects one.
			if(_range!=null)
				this._range.WriteValues(xmlWr);
			else
			{
				xmlWr.WriteStartElement(typeof(Range).Name);
				xmlWr.WriteEndElement();
			}
		}

	} // END CLASS DEFINITION IOBlock
}
