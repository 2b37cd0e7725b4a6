using System;
using System.Xml;
using ValtaRa.Exceptions;

namespace ValtaRa
{
	/// <summary>
	/// Specifies all the necessary properties for a measurement unit.
	/// Subclasses will have specific functionalities and properties for the
	/// unit's quantity type.
	/// </summary>
	[Serializable]
	public struct MeasUnit : IComparable
	{
		int _quantityCode;	//list of QuantityCode in ModelCodes.pas
		int _unitCode;		//list of UnitCode in ModelCodes.pas
		int _refUnit;		//list of UnitCode in ModelCodes.pas
		/// <summary>
		/// Display = Const + Factor * reference reading. For example, °F has Const 32 and Factor
		/// 1.8, so 100 in the °C reference gives 212.
		/// </summary>
		double _const;
		double _factor;
		/// <summary>
		///	Value (DisplayValue) = 'const'  +  'facter'  *  Reading
		///
		///	for example      C  = -273.15   +     1      * Reading (in K)
		///					 F  =    32    +     1.8    * Reading (in C)
		/// </summary>
		string _symbol;

		public MeasUnit( int qtyCode,
						 int unitCode,
						 string symbol,
						 double factor,
						 double cnst,
						 int refUnitCode)
		{
			_quantityCode=qtyCode;
			_unitCode=unitCode;
			_symbol=symbol;
			_factor=factor;
			_const=cnst;
			_refUnit=refUnitCode;
		}
		/// <summary>
		/// A unit known only by its codes; symbol and factors are read later (SetUnit).
		/// </summary>
		public MeasUnit(int qtyCode, int unitCode)
			: this(qtyCode, unitCode, "", 1.0, 0.0, 0)
		{
		}
		public MeasUnit(MeasUnit mu)
					:this(mu.QuantityCode,
					mu.UnitCode,
					mu.Symbol,
					mu.Factor,
					mu.Const,
					mu.RefUnit)
		{
		}
		public int QuantityCode
		{
			get{return _quantityCode;}
			set{_quantityCode=value;}
		}
		public int UnitCode
		{
			get{return _unitCode;}
			set{_unitCode=value;}
		}
		public int RefUnit{
			get{return _refUnit;}
			set{_refUnit=value;}
		}
		public double Const{
			get{return _const;}
			set{_const=value;}
		}
		public double Factor{
			get{return _factor;}
			set{_factor=value;}
		}
		public string Symbol{
			get{return _symbol;}
			set{_symbol=value;}
		}

		/// <summary>
		/// Given the set 'qtyValue' (Value and MeasUnit), recalculate its 'Value' with
		/// reference to the recalculation values in 'recnParams', and return the
		/// recalculated reading.
		/// </summary>
		public static double Recalculate(Value qtyValue, ReCalnParams recnParams)
		{
			// Absolute conversion applies the offset. For °C to °F: 32 + 1.8 * 100 = 212.
			return(recnParams.Const+recnParams.Factor*(qtyValue.Reading));
		} //end of Recalculate
		/// <summary>
		/// Given the set 'qtyValue' (Value and MeasUnit), recalculate its 'Value' as a
		/// difference with reference to the recalculation factor in 'recnParams', and
		/// return the recalculated reading.
		/// </summary>
		public static double RecalculateDelta(Value qtyValue, ReCalnParams recnParams)
		{
			// Differences drop the offset. A 10 °C span becomes 1.8 * 10 = 18 °F.
			return(recnParams.Factor*(qtyValue.Reading));
		}

		/// <summary>
		/// Recalculate the reading of 'qtyValue' from 'unitSrce' to 'unitDest' with
		/// reference to the recalculation values obtained from 'unitDest' and
		/// 'unitSrce', and return the recalculated reading. Does *not* change 'unitSrce'.
		/// !!! 'the quantity code' of 'unitDest' and 'unitSrce' must be the same.	
		/// </summary>
		public static double Recalculate(MeasUnit unitDest, Value qtyValue, MeasUnit unitSrce)
		{
			// Units of different quantities cannot be converted and raise MeasUnitDiffQties.
			if(unitDest.QuantityCode == unitSrce.QuantityCode)
			{
				return Recalculate(qtyValue, new ReCalnParams(unitDest,unitSrce));
			}
			else
			{
				throw new EDorvelin(ErrCodes.MeasUnitDiffQties);
			}
		}
		/// <summary>
		/// Recalculate the difference 'qtyValue' from 'unitSrce' to 'unitDest' with
		/// reference to the recalculation values obtained from 'unitDest' and
		/// 'unitSrce', and return the recalculated reading. Does *not* change 'unitSrce'.
		/// !!! 'the quantity code' of 'unitDest' and 'unitSrce' must be the same.	
		/// </summary>
		public static double RecalculateDelta(MeasUnit unitDest, Value qtyValue, MeasUnit unitSrce)
		{
			if(unitDest.QuantityCode == unitSrce.QuantityCode)
			{
				return RecalculateDelta(qtyValue, new ReCalnParams(unitDest, unitSrce));
			}
			else
			{
				throw new EDorvelin(ErrCodes.MeasUnitDiffQties);
			}
		}


		/// <summary>
		/// Returns the symbol of the unit (A, uV, ect...)
		/// </summary>
		public override string ToString()
		{
			return _symbol;
		}

		#region IComparable Members

		/// <summary>
		/// Compare by quantity code, then by unit code, both in descending order -
		/// 'x' MUST be MeasUnit, otherwise -1 is returned.
		/// </summary>
		public int CompareTo(object x)
		{
			if(x is MeasUnit)
			{
				MeasUnit xm=(MeasUnit)x;
				// Higher codes sort first. Since the codes in Unit are negative, -1 comes before
				// -3.
				if(this.QuantityCode>xm.QuantityCode)
					return(-1);
				else if(this.QuantityCode<xm.QuantityCode)
					return(1);
				return System.Math.Sign(xm.UnitCode-this.UnitCode);
			}
			else
				return(-1);
		}

		#endregion
		#region object overrides
		public override int GetHashCode()
		{
			// The quantity code fills the high bits and the low 16 bits of the unit code fill the
			// rest, both complemented. This is consistent with Equals, which compares only these
			// two codes.
			return (~_quantityCode<<16)|(~_unitCode&0xffff);
		}
		public override bool Equals(object obj)
		{
			if(obj is MeasUnit)
			{
				MeasUnit m=(MeasUnit)obj;

				// Symbol, factor, constant and reference unit are ignored, so two units with the
				// same codes are equal.
				if(_quantityCode!=m._quantityCode)
					return false;
				return(_unitCode==m._unitCode);
			}
			else return false;
		}
		#endregion object overrides






		#region XML Serialization and Deserialization
		/// <summary>
		/// XmlConvert throws when a numeric attribute is missing or malformed, so every attribute
		/// written by WriteValues is required here.
		/// </summary>
		public MeasUnit(XmlTextReader xmlRd)
		{
			_quantityCode =	XmlConvert.ToInt32(xmlRd.GetAttribute("QuantityCode"));
			_unitCode = XmlConvert.ToInt32(xmlRd.GetAttribute("UnitCode"));
			_refUnit = XmlConvert.ToInt32(xmlRd.GetAttribute("RefUnit"));
			_const = XmlConvert.ToDouble(xmlRd.GetAttribute("Const"));
			_factor = XmlConvert.ToDouble(xmlRd.GetAttribute("Factor"));
			_symbol = xmlRd.GetAttribute("Symbol");
		} //end of MeasUnit(XmlTextReader xmlRd)

		internal void WriteValues(XmlTextWriter xmlWr)
		{
			//write beginning of this internal class
			xmlWr.WriteStartElement(this.GetType().Name.ToString());

			xmlWr.WriteAttributeString("QuantityCode", XmlConvert.ToString(_quantityCode));
			xmlWr.WriteAttributeString("UnitCode", XmlConvert.ToString(_unitCode));
			xmlWr.WriteAttributeString("RefUnit", XmlConvert.ToString(_refUnit));
			xmlWr.WriteAttributeString("Const", XmlConvert.ToString(_const));
			xmlWr.WriteAttributeString("Factor", XmlConvert.ToString(_factor));
			xmlWr.WriteAttributeString("Symbol", _symbol);


			//finish this internal class
			xmlWr.WriteEndElement();
		} //end of WriteValues(XmlTextWriter xmlWr)
		#endregion XML Serialization and Deserialization
	} //end of public struct MeasUnit
} //end of namespace ValtaRa
