using System.Xml;

namespace ValtaRa
{
	/// <summary>
	/// Four standard transfer functions are implemented in class StandardTransferFunction 
	/// using objects of this class.
	/// </summary>
	[System.Serializable]
	public abstract class XmtrFunction : TrFunction
	{
		/// <summary>
		/// Input range for linear and power transfer functions
		/// </summary>
		[System.CLSCompliant (false)]
		protected Range _inRange;
		/// <summary>
		/// Output range for linear and power transfer functions
		/// </summary>
		[System.CLSCompliant (false)]
		protected Range _outRange;

		/// <summary>
		/// Constructor is used only for linear and power transfer functions 
		/// </summary>
		internal XmtrFunction (ValtaRa.Constants.TrFunTypes funType, Range inRange, Range outRange) : base (funType)
		{
			// Both ranges are stored as passed, so a caller still holding the Range objects shares
			// them with this function.
			_inRange = inRange;
			_outRange = outRange;
		}

		/// <summary>
		/// Unused parameters of input and output ranges can have assigned random or zero values
		/// </summary>
		protected XmtrFunction (ValtaRa.Constants.TrFunTypes funType) : base (funType)
		{
		}

		public Range InputRange
		{
			get { return _inRange; }
		}

		public virtual void SetInputRange (Range inputRange)
		{
			_inRange = inputRange;
		}

		public Range OutputRange
		{
			get { return _outRange; }
		}

		public virtual void SetOutputRange (Range outputRange)
		{
			_outRange = outputRange;
		}

		/// <summary>
		/// For calculations only
		/// </summary>
		protected double slope ()
		{
			// A zero input span would divide by zero, so the slope falls back to 0 and F then
			// returns the output low bound for every x.
			if (_inRange.Span == 0.0d)
			{
				return 0.0d;
			}
			else
			{
				// The linear case divides by the plain input span; every other type divides by
				// PowN2 of the span, so the slope matches the power applied to x in F.
				return _outRange.Span / ((_funType == ValtaRa.Constants.TrFunTypes.Linear) ? _inRange.Span : (PowN2 (_inRange.Span)));
			}
		}

		/// <summary>
		/// For calculations only
		/// </summary>
		protected double invSlope ()
		{
			// A zero output span yields an inverse slope of 0, so G returns the input low bound
			// for any y.
			if (_outRange.Span == 0.0d)
			{
				return 0.0d;
			}
			else
			{
				return _inRange.Span / ((_funType == ValtaRa.Constants.TrFunTypes.Linear) ? _outRange.Span : (Pow2N (_outRange.Span)));
			}
		}

		/// <summary>
		/// function Y = F(X)
		/// </summary>
		public override double F (double x)
		{
			double y;
			// Any type other than Linear, including unknown values, takes the square-root branch.
			switch (_funType)
			{
				case (ValtaRa.Constants.TrFunTypes.Linear):
					y = (double) _outRange.Low + slope () *
					   (x - (double) _inRange.Low);
					break;

				default:
				case (ValtaRa.Constants.TrFunTypes.SquarRoot):
					// Both terms are measured from the low bound, so x equal to the input low
					// always gives the output low.
					y = slope () *
					   PowN2 (x - (double) _inRange.Low);
					y = (double) _outRange.Low + y;
					break;
			}
			return y;
		}

		/// <summary>
		/// inverted function
		/// </summary>
		public override double G (double y)
		{
			double x;
			switch (_funType)
			{
				case (ValtaRa.Constants.TrFunTypes.Linear):
					x = (double) _inRange.Low + invSlope () *
					   (y - (double) _outRange.Low);
					break;

				default:
				case (ValtaRa.Constants.TrFunTypes.SquarRoot):
					// This Pow2N call passes the function type, unlike the one-argument call in
					// invSlope.
					x = invSlope () *
					   Pow2N (y - (double) _outRange.Low, _funType);
					x = (double) _inRange.Low + x;
					break;
			}
			return x;
		}

		/// <summary>
		/// Convert total error from calibration error in input domain to output domain
		/// </summary>
		public double FErrConv (double inCalErr, double x)
		{
			switch (_funType)
			{
				case (ValtaRa.Constants.TrFunTypes.Linear):
					// The linear error scales by the span ratio alone, so it does not depend on x;
					// a zero input span yields infinity or NaN here.
					inCalErr = _outRange.Span / _inRange.Span * inCalErr;
					break;

				default:
				case (ValtaRa.Constants.TrFunTypes.SquarRoot):
					// The square-root error is the difference of the curve at x and at x plus the
					// error, normalised by the input span; its sign is the reverse of the error
					// added.
					inCalErr = _outRange.Span *
							((PowN2 (x - (double) _inRange.Low) - PowN2 (x - (double) _inRange.Low + inCalErr)) / PowN2 (_inRange.Span));
					break;
			}
			return inCalErr;
		}

		/// <summary>
		/// Convert total error from calibration error in output domain to input domain
		/// </summary>
		public double GErrConv (double outCalErr, double y)
		{
			switch (_funType)
			{
				case (ValtaRa.Constants.TrFunTypes.Linear):
					outCalErr = _inRange.Span / _outRange.Span * outCalErr;
					break;

				default:
				case (ValtaRa.Constants.TrFunTypes.SquarRoot):
					// The output values are normalised to the output span before
					// Pow2N, so the result is a fraction of the input span.
					outCalErr = _inRange.Span *
							  (Pow2N ((y - (double) _outRange.Low) / _outRange.Span) -
							   Pow2N ((y - (double) _outRange.Low + outCalErr) / _outRange.Span));
					break;
			}
			return outCalErr;
		}

		internal XmtrFunction (System.Xml.XmlTextReader xmlRd) : base (xmlRd)
		{
		}

		internal override void WriteValues (System.Xml.XmlTextWriter xmlWr)
		{
			base.WriteValues (xmlWr);
		}
	}
}
