using System;
using System.Xml;
using System.Collections.Generic;
using ValtaRa.Constants;

namespace ValtaRa
{
	/// <summary>
	/// Class for transfer function defined by user by points
	/// </summary>
	[Serializable]
	public class TrUserDefinedCalPoints : XmtrFunction
	{
		/// <summary>
		/// Points of transfer function defined by user in type ResultPointXmtr
		/// </summary>
		[System.CLSCompliant(false)]
		protected System.Collections.ArrayList _transferFunctionPoints;

		/// <summary>
		/// Interpolation mode
		/// </summary>
		private InterpolationModes _interpolationMode = InterpolationModes.MonotoneCubicSpline;

		/// <summary>
		/// Points of transfer function scaled from output/input range defined by bounds to interval [0,1]
		/// </summary>
		private readonly List<Tuple<double, double>> _relativeTransferFunctionPoints = new List<Tuple<double, double>>();

		/// <summary>
		/// Points of transfer function inverted scaled from output/input range defined by bounds to interval [0,1]
		/// </summary>
		private readonly List<Tuple<double, double>> _relativeTransferFunctionPointsInverted = new List<Tuple<double, double>>();

		/// <summary>
		/// Array with precalculated data of input points of transfer function to increase execution performance
		/// </summary>
		[System.CLSCompliant(false)]
		protected double[] _arrayOfCalcDataInput;

		/// <summary>
		/// Array with precalculated data of output points of transfer function to increase execution performance
		/// </summary>
		[System.CLSCompliant(false)]
		protected double[] _arrayOfCalcDataOutput;

		/// <summary>
		/// Type of interpolation input points
		/// </summary>
		[System.CLSCompliant(false)]
		protected InterpolationModes _interpolationModeOfPointsX;

		/// <summary>
		/// Type of interpolation output points
		/// </summary>
		[System.CLSCompliant(false)]
		protected InterpolationModes _interpolationModeOfPointsY;

		/// <summary>
		/// Type of interpolation input points of inverted function
		/// </summary>
		[System.CLSCompliant(false)]
		protected InterpolationModes _interpolationModeOfPointsXInverted;

		/// <summary>
		/// Type of interpolation output points of inverted funciton
		/// </summary>
		[System.CLSCompliant(false)]
		protected InterpolationModes _interpolationModeOfPointsYInverted;

		/// <summary>
		/// Class constructor
		/// </summary>
		public TrUserDefinedCalPoints() : base(TrFunTypes.Array)
		{
		}

		/// <summary>
		/// Get/set accessor for the collection of transfer function points defined by user
		/// </summary>
		public System.Collections.ArrayList TransferFunctionPoints
		{
			get
			{
				return _transferFunctionPoints;
			}
			set
			{
				_transferFunctionPoints = value;
				// Setting the list rebuilds the scaled points and the spline data; changing the
				// list in place afterwards does not.
				CalculateRelativeTransferPoints();
			}
		}

		/// <summary>
		/// Get/set accessor for the interpolation mode of the transfer function points
		/// </summary>
		public InterpolationModes InterpolationMode
		{
			get
			{
				return _interpolationMode;
			}
			set
			{
				_interpolationMode = value;
				// A new mode takes effect only through this rebuild of the precomputed data.
				CalculateRelativeTransferPoints();
			}
		}

		/// <summary>
		/// Set new input range
		/// </summary>
		public override void SetInputRange(Range inputRange)
		{
			base.SetInputRange(inputRange);
			// The scaled points depend on both ranges, so each range change rebuilds them.
			CalculateRelativeTransferPoints();
		}

		/// <summary>
		/// Set new output range
		/// </summary>
		public override void SetOutputRange(Range outputRange)
		{
			base.SetOutputRange(outputRange);
			CalculateRelativeTransferPoints();
		}

		/// <summary>
		/// Precalculate helper data for spline interpolation
		/// </summary>
		private double[] PrecalculateInterpolationData(List<Tuple<double, double>> transferFunctionPoints, InterpolationModes interpolationModeOfInputPoints)
		{
			if (transferFunctionPoints != null)
			{
				// d holds the per-point spline data; the natural spline reuses c as scratch and
				// fills d by back substitution.
				int m = 1;
				int n = transferFunctionPoints.Count;
				double[] c = new double[n];
				double[] d = new double[n];
				switch (interpolationModeOfInputPoints)
				{
					case InterpolationModes.NaturalCubicSpline:
						double p, a, r, t, g2;
						// The first and last second-derivative terms are pinned to 0, the natural
						// end condition; fewer than 2 points makes d[1] out of range.
						d[m] = t = c[0] = 0.0;
						n--;
						while (m < n)
						{
							p = transferFunctionPoints[m].Item1 - transferFunctionPoints[m - 1].Item1;   // h0
							a = transferFunctionPoints[m + 1].Item1 - transferFunctionPoints[m - 1].Item1;   // h1
							r = p / a;
							// This is the forward elimination of the tridiagonal system, using the
							// ratio of the left interval to the two-interval width.
							d[m] = t = (r - 1) / (g2 = r * t + 2.0);
							c[m] = ((transferFunctionPoints[m + 1].Item2 - transferFunctionPoints[m].Item2) / (transferFunctionPoints[m + 1].Item1 - transferFunctionPoints[m].Item1)
								- (transferFunctionPoints[m].Item2 - transferFunctionPoints[m - 1].Item2) / p - p * c[m - 1]) / (g2 * a);
							m++;
						}
						// After the loop n is the last index; its term is 0 and the recurrence
						// runs back down to index 0.
						d[n--] = 0.0;
						while (n >= 0)
						{
							d[n] = d[n] * d[n + 1] + c[n];
							n--;
						}
						break;

					case InterpolationModes.MonotoneCubicSpline:
						// c[k] holds the secant slope of each interval; points with equal x divide
						// by zero.
						for (int k = 0; k < n - 1; k++)
						{
							c[k] = (transferFunctionPoints[k + 1].Item2 - transferFunctionPoints[k].Item2) / (transferFunctionPoints[k + 1].Item1 - transferFunctionPoints[k].Item1);
						}
						for (int k = 1; k < n - 1; k++)
						{
							// Inner tangents start as the mean of the neighbouring secants, and
							// the ends take their single secant.
							d[k] = (c[k - 1] + c[k]) / 2.0;
						}
						d[0] = c[0];
						d[n - 1] = c[n - 2];
						for (int k = 0; k < n - 1; k++)
						{
							// A flat interval forces both end tangents to 0 so the curve cannot
							// overshoot between equal y values.
							if (c[k] == 0.0)
							{
								d[k] = d[k + 1] = 0.0;
							}
							else
							{
								double a1 = d[k] / c[k];
								double a2 = d[k + 1] / c[k];
								double h = a1 * a1 + a2 * a2;
								// A tangent pair outside the radius 3 circle is scaled back onto
								// it to keep the interval monotone; for example a1 = 3 and a2 = 1
								// gives h = 10 and a scale factor of 3 / sqrt(10).
								if (h > 9)
								{
									double t1 = 3.0 * c[k] / Math.Sqrt(h);
									d[k] = t1 * a1;
									d[k + 1] = t1 * a2;
								}
							}
						}
						break;
				}
				return d;
			}
			else
			{
				return null;
			}
		}

		/// <summary>
		/// Compute spline.
		/// </summary>
		private spline_calc_status_codes CalculateInterpolation(List<Tuple<double, double>> transferFunctionPoints, double x, ref double y, double[] arrayOfCalcData,
			InterpolationModes interpolationModeOfPointsX,
			InterpolationModes interpolationModeOfPointsY)
		{
			// The mode sets the search order: values above InvalidInterpolation search ascending
			// x, values below search descending x.
			if (interpolationModeOfPointsX == InterpolationModes.Undefined)
			{
				return spline_calc_status_codes.SPCS_CALC_ERROR;
			}
			int left
				= -1;
			int right
				= transferFunctionPoints.Count;
			int mid;
			if (interpolationModeOfPointsX > InterpolationModes.Undefined)
			{
				// The binary search ends with left as the last point whose x is below x and right
				// as the first at or above it.
				while (left + 1 != right)
				{
					mid = (left + right) / 2;
					if (transferFunctionPoints[mid].Item1 < x)
					{
						left = mid;
					}
					else
					{
						right = mid;
					}
				}
			}
			else
			{
				while (left + 1 != right)
				{
					mid = (left + right) / 2;
					if (transferFunctionPoints[mid].Item1 > x)
					{
						left = mid;
					}
					else
					{
						right = mid;
					}
				}
			}
			// Below the first point y is extrapolated on the first secant, and the status returned
			// is the Y mode cast to a status code; this needs at least 2 points.
			if (right == 0) // X out of transfer function lower bound (use first segment)
			{
				if (transferFunctionPoints[0].Item1 != x)
				{
					double r = (transferFunctionPoints[1].Item2 - transferFunctionPoints[0].Item2)
						/ (transferFunctionPoints[1].Item1 - transferFunctionPoints[0].Item1);
					y = r * (x - transferFunctionPoints[0].Item1) + transferFunctionPoints[0].Item2;
					return (spline_calc_status_codes)interpolationModeOfPointsY;
				}
				// An x exactly on the first point is interpolated on the first interval.
				left = 0;
				right = 1;
			}
			// Above the last point y is extrapolated on the last secant through points left - 1
			// and left.
			if (right >= transferFunctionPoints.Count) // X out of transfer function upper bound (use last segment)
			{
				double r = (transferFunctionPoints[left].Item2 - transferFunctionPoints[left - 1].Item2)
					/ (transferFunctionPoints[left].Item1 - transferFunctionPoints[left - 1].Item1);
				y = r * (x - transferFunctionPoints[left].Item1) + transferFunctionPoints[left].Item2;
				return (spline_calc_status_codes)interpolationModeOfPointsY;
			}
			double h = transferFunctionPoints[right].Item1 - transferFunctionPoints[left].Item1;
			switch (interpolationModeOfPointsX)
			{
				case InterpolationModes.NaturalCubicSpline:
					double h2 = h * h;
					double hl = transferFunctionPoints[right].Item1 - x;
					double hr = x - transferFunctionPoints[left].Item1;
					// This evaluates the natural spline from the precomputed values; at x equal to
					// a node it returns that node's y.
					y = (hl * (transferFunctionPoints[left].Item2 + (hl * hl - h2) * arrayOfCalcData[left])
					   + hr * (transferFunctionPoints[right].Item2 + (hr * hr - h2) * arrayOfCalcData[right])) / h;
					break;

				default: // MonotoneCubicSpline
					double k = (x - transferFunctionPoints[left].Item1) / h;
					double k2 = k * k;
					double k3 = k2 * k;
					// These are the cubic Hermite basis terms on k in [0,1]; tangents are scaled
					// by h because they were computed per unit x.
					double t0 = 2.0 * k3 - 3.0 * k2 + 1.0;
					double t1 = k3 - 2.0 * k2 + k;
					double t2 = -2.0 * k3 + 3.0 * k2;
					double t3 = k3 - k2;
					y = t0 * transferFunctionPoints[left].Item2 + t1 * h * arrayOfCalcData[left]
						+ t2 * transferFunctionPoints[right].Item2 + t3 * h * arrayOfCalcData[right];
					break;
			}
			return spline_calc_status_codes.SPCS_OK;
		}

		/// <summary>
		/// Check if all input points are defined
		/// </summary>
		public bool PointsCompletelyDefined()
		{
			bool isCompletelyDefined = true;
			if (_transferFunctionPoints != null)
			{
				foreach (ResultPointXmtr p in _transferFunctionPoints)
				{
					if (p.InputVar.Value.IsIllegalValue || p.OutputVar.Value.IsIllegalValue)
					{
						isCompletelyDefined = false;
						break;
					}
				}
			}
			else
			{
				isCompletelyDefined = false;
			}
			return isCompletelyDefined;
		}

		/// <summary>
		/// Find resolution of output value based on input value
		/// </summary>
		public int OutputResolution(double x)
		{
			if (_transferFunctionPoints != null)
			{
				foreach (ResultPointXmtr p in _transferFunctionPoints)
				{
					// Exact double equality, so only an x that matches a stored input reading
					// finds a resolution.
					if ((double)p.InputVar.Value == x)
					{
						return p.OutputVar.Value.Resolution;
					}
				}
			}
			// Int32.MaxValue means no user point matches x.
			return Int32.MaxValue;
		}

		/// <summary>
		/// Find resolution of input value based on output value
		/// </summary>
		public int InputResolution(double y)
		{
			if (_transferFunctionPoints != null)
			{
				foreach (ResultPointXmtr p in _transferFunctionPoints)
				{
					if ((double)p.OutputVar.Value == y)
					{
						return p.InputVar.Value.Resolution;
					}
				}
			}
			return Int32.MaxValue;
		}

		/// <summary>
		/// function Y = F(X)
		/// </summary>
		public override double F(double x)
		{
			if (_relativeTransferFunctionPoints.Count > 0)
			{
				double y = 0.0;
				double xr = CalculateRelativeValueFromAbs(x, _inRange);
				// The interpolation runs on the absolute relative value and the sign is put back
				// after; for example xr = -0.2 evaluates at 0.2 and returns the negated y, so the
				// curve is taken as odd about the low bound.
				if (CalculateInterpolation(_relativeTransferFunctionPoints, Math.Abs(xr), ref y,
					_arrayOfCalcDataInput, _interpolationModeOfPointsX, _interpolationModeOfPointsY) != spline_calc_status_codes.SPCS_CALC_ERROR)
				{
					// Any status other than SPCS_CALC_ERROR, including the extrapolation codes, is
					// accepted.
					return CalculateAbsValueFromRelative(y * Math.Sign(xr), _outRange);
				}
				else
				{
					return Double.NaN;
				}
			}
			else
			{
				return Double.NaN;
			}
		}

		/// <summary>
		/// function X = kF(Y)
		/// </summary>
		public override double G(double y)
		{
			if (_relativeTransferFunctionPointsInverted.Count > 0)
			{
				double x = 0.0;
				double yr = CalculateRelativeValueFromAbs(y, _outRange);
				// The inverse uses the swapped points with their own tangent data; these only
				// interpolate correctly when y rises with x.
				if (CalculateInterpolation(_relativeTransferFunctionPointsInverted, Math.Abs(yr), ref x,
					_arrayOfCalcDataOutput, _interpolationModeOfPointsYInverted, _interpolationModeOfPointsXInverted) != spline_calc_status_codes.SPCS_CALC_ERROR)
				{
					return CalculateAbsValueFromRelative(x * Math.Sign(yr), _inRange);
				}
				else
				{
					return Double.NaN;
				}
			}
			else
			{
				return Double.NaN;
			}
		}

		internal TrUserDefinedCalPoints(System.Xml.XmlTextReader xmlRd) : base(xmlRd)
		{
			// A file without an InterpolationMode attribute loads as a natural spline, while a new
			// object defaults to a monotone spline.
			_interpolationMode = InterpolationModes.NaturalCubicSpline;
			_transferFunctionPoints = new System.Collections.ArrayList();
			while (xmlRd.Read())
			{
				if (xmlRd.NodeType == System.Xml.XmlNodeType.Element)
				{
					// The attribute is checked on every element, so one found on any element read
					// is applied.
					if (xmlRd.GetAttribute("InterpolationMode") != null)
					{
						_interpolationMode = (InterpolationModes)System.Xml.XmlConvert.ToInt32(xmlRd.GetAttribute("InterpolationMode"));
					}
					if (xmlRd.Name == "UserPoint")
					{
						ResultPointXmtr res = new ResultPointXmtr();
						res.InputVar = new Variable();
						res.InputVar.Value = new Value(System.Xml.XmlConvert.ToDouble(xmlRd.GetAttribute("InputReading")), System.Xml.XmlConvert.ToInt32(xmlRd.GetAttribute("InputResolution")), Value.UseAwayFromZeroRounding);
						res.OutputVar = new Variable();
						res.OutputVar.Value = new Value(System.Xml.XmlConvert.ToDouble(xmlRd.GetAttribute("OutputReading")), System.Xml.XmlConvert.ToInt32(xmlRd.GetAttribute("OutputResolution")), Value.UseAwayFromZeroRounding);
						_transferFunctionPoints.Add(res);
					}
				}
				else if (xmlRd.NodeType == System.Xml.XmlNodeType.EndElement)
				{
					// Reading stops at the end of the point list element; without it the loop
					// consumes the rest of the stream.
					if (xmlRd.Name == "UserDefinedCalPointList")
					{
						break;
					}
				}
			}
			// Assigning through the property rebuilds the scaled points and the spline data.
			TransferFunctionPoints = _transferFunctionPoints;
		}

		internal override void WriteValues(System.Xml.XmlTextWriter xmlWr)
		{
			xmlWr.WriteStartElement(GetType().Name.ToString());
			base.WriteValues(xmlWr);
			xmlWr.WriteEndElement();
			// The point list is written after the closing class element, as a sibling element; the
			// reader collects it from the stream that follows.
			if (_transferFunctionPoints != null)
			{
				xmlWr.WriteStartElement("UserDefinedCalPointList");
				xmlWr.WriteAttributeString("InterpolationMode", System.Xml.XmlConvert.ToString((int)_interpolationMode));
				foreach (ResultPointXmtr p in _transferFunctionPoints)
				{
					xmlWr.WriteStartElement("UserPoint");
					xmlWr.WriteAttributeString("InputReading", System.Xml.XmlConvert.ToString(p.InputVar.Value.RawReading));
					xmlWr.WriteAttributeString("InputResolution", System.Xml.XmlConvert.ToString(p.InputVar.Value.Resolution));
					xmlWr.WriteAttributeString("OutputReading", System.Xml.XmlConvert.ToString(p.OutputVar.Value.RawReading));
					xmlWr.WriteAttributeString("OutputResolution", System.Xml.XmlConvert.ToString(p.OutputVar.Value.Resolution));
					xmlWr.WriteEndElement();
				}
				xmlWr.WriteEndElement();
			}
		}

		/// <summary>
		/// Calculate transfer function points scaled to interval [0,1] and also the inverted points, actually this is the preparation for interpolation
		/// </summary>
		private void CalculateRelativeTransferPoints()
		{
			_relativeTransferFunctionPoints.Clear();
			_relativeTransferFunctionPointsInverted.Clear();
			// Without at least two points or both ranges the scaled lists stay empty, so F and G return NaN.
			if (_transferFunctionPoints != null && _transferFunctionPoints.Count > 1 && _inRange != null && _outRange != null)
			{
				foreach (ResultPointXmtr p in _transferFunctionPoints)
				{
					_relativeTransferFunctionPoints.Add(new Tuple<double, double>(CalculateRelativeValueFromAbs(p.InputVar.Value.Reading, _inRange), CalculateRelativeValueFromAbs(p.OutputVar.Value.Reading, _outRange)));
				}
				// All four interpolation modes are set to the same single mode.
				_interpolationModeOfPointsX = _interpolationModeOfPointsY = _interpolationModeOfPointsYInverted = _interpolationModeOfPointsXInverted = _interpolationMode;
				_arrayOfCalcDataInput = PrecalculateInterpolationData(_relativeTransferFunctionPoints, _interpolationModeOfPointsX);
				foreach (Tuple<double, double> xy in _relativeTransferFunctionPoints)
				{
					_relativeTransferFunctionPointsInverted.Add(new Tuple<double, double>(xy.Item2, xy.Item1));
				}
				// The inverted data is precomputed with the X mode; since all modes are equal this
				// gives the same spline type.
				_arrayOfCalcDataOutput = PrecalculateInterpolationData(_relativeTransferFunctionPointsInverted, _interpolationModeOfPointsX);
			}
		}

		/// <summary>
		/// Calculate relative value of input interval [0,1] based on bounds and absolute value
		/// </summary>
		private static double CalculateRelativeValueFromAbs(double abs, Range range)
		{
			// For example, with Low 4 and span 16, the value 12 maps to 0.5; a zero span gives
			// infinity or NaN.
			return (abs - range.Low.Reading) / range.Span;
		}

		/// <summary>
		/// Calculate absolute value in output range based on relative and bounds
		/// </summary>
		private static double CalculateAbsValueFromRelative(double rel, Range range)
		{
			// Inverse of the relative scaling on the given range: 0.5 with Low 4 and span 16 gives
			// 12.
			return rel * range.Span + range.Low.Reading;
		}
	}
}
