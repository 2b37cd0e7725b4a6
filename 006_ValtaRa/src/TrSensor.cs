using System.Xml;
using ValtaRa.Constants;
using ValtaRa.Exceptions;

namespace ValtaRa
{
	public class TrSensor : XmtrFunction
	{
		private const double deltaT0 = 10.0;	// prvni delta t
		private const double epsT    =  0.001;	// EPS temperature metoda trideni intervalu

		private MeasSensor _sensor;
		private MeasUnit _tempUnit;

		private ReCalnParams rnge2degC;
		private ReCalnParams degC2rnge;
		private ReCalnParams elun2rnge;
		private ReCalnParams rnge2elun;

		private double elValue;

		/// <summary>
		/// snsrFamily is cast to SensorFamilies; any value other than TC, RTD or PH throws.
		/// </summary>
		public TrSensor (int snsrFamily, int snsrType, Range tempRange,
				ValtaRa.Constants.TempScales tempScale) : base
			(TrFunTypes.Sensor)
		{
			switch ((SensorFamilies)snsrFamily)
			{
				case (SensorFamilies.TC):
					_sensor = new SensorTC (snsrType);
					break;
				case (SensorFamilies.RTD):
					_sensor = new SensorRTD (snsrType);
					break;
				case (SensorFamilies.PH):
					_sensor = new SensorPH (snsrType);
					break;
				default:
					throw new EDorvelin (ErrCodes.UnknownSensorFamily);
			}
			_sensor.TempScale = tempScale;
			_tempUnit = new MeasUnit (Unit.C);
			_inRange = new Range (tempRange);
			// The output bounds start at zero and are only filled in by EndOfCreation.
			_outRange = new Range (_sensor.ElOutUnit,
				new Value (0.0d, Value.UseAwayFromZeroRounding),
				new Value (0.0d, Value.UseAwayFromZeroRounding));
		}

		public MeasUnit TempUnit
		{
			get { return _tempUnit; }
		}

		public void SetTempUnit (MeasUnit unit)
		{
			_tempUnit = unit;
		}

		public MeasUnit ElUnit
		{
			get { return _sensor.ElOutUnit; }
		}

		public void SetElUnit (MeasUnit unit)
		{
			_sensor.SetUnit (unit);
		}

		/// <summary>
		/// Must be called after the units and ranges are set and before F or G; until then the
		/// recalculation parameters are null.
		/// </summary>
		public void EndOfCreation ()
		{
			// get recalculation parameters
			rnge2degC = new ReCalnParams (_tempUnit, _inRange.Unit);
			// Converts from the unit of the input range to degC; rnge2degC has the opposite order.
			degC2rnge = new ReCalnParams (_inRange.Unit, _tempUnit);
			elun2rnge = new ReCalnParams (_outRange.Unit, _sensor.ElOutUnit);
			rnge2elun = new ReCalnParams (_sensor.ElOutUnit, _outRange.Unit);

			// recalculate input range to deg.C
			_inRange.ChangeUnit (_tempUnit);

			// recalculate output range according to sensor
			_outRange = new Range (_outRange.Unit, new Value (
				_sensor.ElOutValue ((double) _inRange.Low),
				Value.UseAwayFromZeroRounding), new Value (
				_sensor.ElOutValue ((double) _inRange.High),
				Value.UseAwayFromZeroRounding));
		}

		/// <summary>
		/// function Y = F(X)
		/// </summary>
		public override double F (double t)
		{
			// measurement independent range -> degC
			double tDegC = MeasUnit.Recalculate (new Value (t,
				Value.UseAwayFromZeroRounding), rnge2degC);

			// function F
			double elOut = _sensor.ElOutValue (tDegC);
			
			// recalculate from degC to resulting range
			return MeasUnit.Recalculate (new Value (elOut, Value.UseAwayFromZeroRounding), elun2rnge);
		}

		/// <summary>
		/// Pred vypoctem jsou prevedeny rozsahy do rozsahu puvodnich.
		/// </summary>
		public override double G (double el)
		{
			// Recalculate input element value to sensor domain (expected output of function _sensor.ElOutValue)
			elValue = MeasUnit.Recalculate (new Value (el, Value.UseAwayFromZeroRounding), rnge2elun);

			// interpolation to estimate the measured temperature
			double t = (double) _inRange.Low + _inRange.Span * (elValue - (double) _outRange.Low) / _outRange.Span;

			// calculate first derivation of sensor function around temperature t
			// <0 ..ELOUT_POZ, = 0 ..ELOUT_EXT, >0 ..ELOUT_NEG
			int diff = System.Math.Sign (_sensor.ElOut1Derive (t));

			// The linear estimate is refined by stepping with deltaT0 and halving the interval to epsT.
			if (diff != 0)
			{
				double g = _sensor.ElOutValue (t) - elValue;
				double dir = -System.Math.Sign (g) * diff;
				// The steps stay within the input range (or up to the estimate), where the sensor is defined.
				double lo = System.Math.Min ((double) _inRange.Low, t);
				double hi = System.Math.Max ((double) _inRange.High, t);
				double a = t;
				double b = System.Math.Max (lo, System.Math.Min (hi, t + dir * deltaT0));
				while (dir != 0 && System.Math.Sign (_sensor.ElOutValue (b) - elValue) == System.Math.Sign (g) && Residual (b) < Residual (a))
				{
					a = b;
					b = System.Math.Max (lo, System.Math.Min (hi, b + dir * deltaT0));
				}
				while (dir != 0 && System.Math.Abs (b - a) > epsT)
				{
					double m = (a + b) / 2.0;
					if (System.Math.Sign (_sensor.ElOutValue (m) - elValue) == System.Math.Sign (g))
						a = m;
					else
						b = m;
				}
				t = Residual (a) < Residual (b) ? a : b;
			}
			return MeasUnit.Recalculate (new Value (t,
				Value.UseAwayFromZeroRounding), degC2rnge);
		}

		private double Residual (double t)
		{
			return System.Math.Abs (_sensor.ElOutValue (t) - elValue);
		}

		//-- Persistence -------------------------------------------------------

		internal TrSensor (System.Xml.XmlTextReader xmlRd) : base (xmlRd)
		{
			// Reading a sensor function from XML always throws.
			throw new System.NotSupportedException ();
		}

		internal override void WriteValues (System.Xml.XmlTextWriter xmlWr)
		{
			base.WriteValues (xmlWr);
			// Writing throws after the base values have been written, so the stream is left with a
			// partial entry.
			throw new System.NotSupportedException ();
		}
	}
}
