using System;
using System.Xml;
using System.Xml.Serialization;

namespace ValtaRa
{
	// debug 2005-05-23 not to forget.. cases of xml serialisation
	//---------------------------------------------------------------------//
	[Serializable()
	,XmlInclude(typeof(StandardTransferFunction))
	,XmlInclude(typeof(SwitchTransferFunction))
	,XmlInclude(typeof(TrUserDefinedCalPoints))
	]
	public abstract class TrFunction
	{
		/// <summary>
		/// Holds the transfer function type; F and G are the forward and inverse mappings that each
		/// subclass supplies.
		/// </summary>
		[System.CLSCompliant(false)]
		protected ValtaRa.Constants.TrFunTypes _funType;
		public abstract double F(double x);
		public abstract double G(double y);

		public TrFunction(ValtaRa.Constants.TrFunTypes funType)
		{
			_funType = funType;
		}

		public ValtaRa.Constants.TrFunTypes TrFunType
		{
			get{return _funType;}
		}

		// debug 2005-04-28 put into "backward compatible" folder
		public static double Pow2N(double y, ValtaRa.Constants.TrFunTypes funType)
		{
			// exit for standard types..
			if (funType == ValtaRa.Constants.TrFunTypes.Linear ||
				 funType == ValtaRa.Constants.TrFunTypes.Sensor)
				return y;

			//'code to test that 0 recovers 0
			double r = Math.Abs(y);
			// Inputs smaller than double.Epsilon in magnitude return exactly 0 and never reach
			// Math.Log.
			if (r < double.Epsilon)
				return 0.0;
			//------------------------
			switch(funType)
			{
				case ValtaRa.Constants.TrFunTypes.SquarRoot:
					r *= r;
					break;
				case ValtaRa.Constants.TrFunTypes.Square:
					r = Math.Sqrt(r);
					break;
				case ValtaRa.Constants.TrFunTypes.Pow3SqRoot:
				case ValtaRa.Constants.TrFunTypes.Pow5SqRoot:
					// The exponent is ln 4 divided by ln(2 times the enum's integer value), so the
					// result depends on the numeric values of those enum members.
					r = Math.Exp(Math.Log(4.0) * Math.Log(r) / Math.Log(2.0 * (Int32)funType));
					break;
				default:
					// Unknown types map to 0 instead of throwing.
					return 0;
			}
			return r * Math.Sign(y);
		}

		// debug 2005-04-28 put into "backward compatible" folder
		public static double PowN2(double x, ValtaRa.Constants.TrFunTypes funType)
		{
			// exit for standard types..
			if (funType == ValtaRa.Constants.TrFunTypes.Linear ||
				funType == ValtaRa.Constants.TrFunTypes.Sensor)
				return x;

			// debug 2005-06-28 Squarer root
			double r = Math.Sqrt(Math.Abs(x));
			double p = 1.0;
			//------------------------
			switch(funType)
			{
				case ValtaRa.Constants.TrFunTypes.Pow5SqRoot:
					p *= r;
					// The goto chain falls from the higher powers down to SquarRoot; changing the
					// order of the cases changes the exponents.
					goto case ValtaRa.Constants.TrFunTypes.Square;
				case ValtaRa.Constants.TrFunTypes.Square:
					p *= r;
					goto case ValtaRa.Constants.TrFunTypes.Pow3SqRoot;
				case ValtaRa.Constants.TrFunTypes.Pow3SqRoot:
					p *= r;
					p *= r;
					goto case ValtaRa.Constants.TrFunTypes.SquarRoot;
				case ValtaRa.Constants.TrFunTypes.SquarRoot:
					p *= r;
					break;
				default:
					return 0;
			}
			return p * Math.Sign(x);
		}

		// debug 2005-04-28 speeds a little --but looks less elegant
		protected double PowN2(double x)
		{
			return PowN2(x, this._funType);
		}

		// debug 2005-04-28 speeds a little --but looks less elegant
		protected double Pow2N(double y)
		{
			return Pow2N(y, this._funType);
		}

		//debug 2005-06-17 It is important to overwrite system.Object methods !	
		//-------------------------------------------------------------------
		public override string ToString()
		{
			return this._funType.ToString();
		}

		internal TrFunction(XmlTextReader xmlRd)
		{
			_funType = (ValtaRa.Constants.TrFunTypes)CFHelpers.ParseEnum(typeof(ValtaRa.Constants.TrFunTypes),xmlRd.GetAttribute("TrFunType"));
		}

		/// <summary>
		/// Only the type attribute is written; the caller opens and closes the element.
		/// </summary>
		internal virtual void WriteValues(XmlTextWriter xmlWr)
		{
			//2005-12-14 All VIEW's (Scale-, TransFun-, etc) are gone !
			//This backward compatible version will not be supported in the future
			xmlWr.WriteAttributeString("TrFunType",this.TrFunType.ToString());
		}
	}
}
