using System;
using Algorithms;
using ValtaRa.Constants;

namespace ValtaRa
{
	/// <summary>
	/// One sensor polynome range.
	/// Contains coefficients and the limits of the range
	/// </summary>
	[Serializable]
	public class SnsrRnge
	{
		private TempScales _tempScale;
		private double _xmin; // in Celsius
		private double _xmax; // in Celsius
		private double[] _poly;

		public SnsrRnge(TempScales ts, double xmn, double xmx, double[] poly)
		{
			_tempScale = ts;

			// The limits are in Celsius. The range checks below differ only in which ends count as
			// inside.
			_xmin = xmn;
			_xmax = xmx;

			_poly = poly;
		}

		public double[] A
		{
			get
			{
				return _poly;
			}
		}

		public TempScales TempScale
		{
			get { return _tempScale; }
		}

		public bool InRangeCL(double x)
		{
			// Both ends inside. With xmin 0 and xmax 630.15, both 0 and 630.15 pass.
			return _xmin <= x && x <= _xmax;
		}

		public bool InRangeRCL(double x)
		{
			// Upper end only. With xmin 0, the value 0 fails and 630.15 passes.
			return _xmin < x && x <= _xmax;
		}

		public bool InRangeLCL(double x)
		{
			// Lower end only. With xmin 0 and xmax 630.15, 0 passes and 630.15 fails.
			return _xmin <= x && x < _xmax;
		}

		public bool InRangeOP(double x)
		{
			// Neither end inside.
			return _xmin < x && x < _xmax;
		}
	}
}
