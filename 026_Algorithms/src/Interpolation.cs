using System;

namespace Algorithms
{
  /// <summary>
  /// Значения функции y[i] (число узлов интерполяции равно x.length)
  /// предполагаются найденными в точках x[i] табулирования
  /// </summary>
  public class Interpolation
  {
    /// <summary>
    /// <para>Lagrange interpolation.</para>
    /// <para>Интерполяция по Лагранжу.</para>
    /// </summary>
    /// <param name="x0">The desired point at which the interpolated value is found</param>
    /// <param name="x">Vector of values ​​of the conditions of certainty</param>
    /// <param name="y">Vector of values ​​of the resulting attribute</param>
    /// <returns>Interpolated value</returns>
    public static double Lagrange(double x0, double[] x, double[] y)
    {
      double pz, pm;
      int i, j;
      int n = x.Length;
      // Only the lengths are checked. Repeated x values still pass and make pm zero below, giving
      // infinity or NaN.
      if (n != y.Length)
      {
        throw new Exception("(Lagrange)Error: Lengths of vectors of independent and dependent variables are different.");
      }

      double y0 = 0, s;
      // Cost grows as n² in the number of nodes. Empty arrays return 0.
      for (i = 0; i < n; i++)
      {
        pz = 1;
        pm = 1;
        s = x[i];
        for (j = 0; j < n; j++)
        {
          if (j != i)
          {
            pz *= x0 - x[j];
            pm *= s - x[j];
          }
        }

        // For x={0,2}, y={1,5}, x0=1: 1*(-1)/(-2) + 5*1/2 = 3.
        y0 += y[i] * pz / pm;
      }

      return y0;
    }

    /// <summary>
    /// <para>Estimating the maximum deviation of the table values from the straight line passing through the first and the last nodes.</para>
    /// <para>Оценивание максимального отклонения табличных значений от прямой, проходящей через первый и последний узлы.</para>
    /// </summary>
    /// <param name="x">Vector of values ​​of the independent variable</param>
    /// <param name="y">Vector of values ​​of the dependent variable</param>
    /// <returns>The maximum absolute deviation</returns>
    public static double NonConformity(double[] x, double[] y)
    {
      double pk = 0;
      double u = 0, y0, yk, x0, xk, v;
      int i = 0;
      // An empty array throws here. The bounds select the first and last elements.
      x0 = x[x.GetLowerBound(0)];
      xk = x[x.GetUpperBound(0)];
      y0 = y[y.GetLowerBound(0)];
      yk = y[y.GetUpperBound(0)];
      // When the end abscissas are equal the slope stays 0, so the line is horizontal at y0.
      if (xk - x0 != 0)
      {
        pk = (yk - y0) / (xk - x0);
      }

      u = 0;
      v = 0;
      // i walks y in step with x. A shorter y throws, and extra y values are ignored.
      foreach (var xu in x)
      {
        u = pk * (xu - x0) + y0;
        // For x={0,1,2}, y={0,3,2}: the slope is 1, and at x=1 the line gives 1, so the deviation
        // is 2. The end nodes lie on the line apart from rounding.
        v = Math.Max(v, Math.Abs(u - y[i]));
        i++;
      }

      return v;
    }
    /// <summary>
    /// <para>Interpolation on a straight line, passing through two given points.</para>
    /// <para>Интерполяция по прямой линии, проходящей через две заданные точки.</para>
    /// </summary>
    /// <param name="x0">Abscissa of a point on a straight line</param>
    /// <param name="x">Vector of values ​​of the independent variable</param>
    /// <param name="y">Vector of values ​​of the dependent variable</param>
    /// <returns>The value of the approximating function at the point x0</returns>
    public static double StraightLine(double x0, double[] x, double[] y)
    {
      double pk = 0;
      double x_0 = x[x.GetLowerBound(0)];
      double xk, y_0, yk;
      xk = x[x.GetUpperBound(0)];
      y_0 = y[y.GetLowerBound(0)];
      yk = y[y.GetUpperBound(0)];
      if (xk - x_0 != 0)
      {
        pk = (yk - y_0) / (xk - x_0);
      }

      // Points outside the table are extrapolated along the same line.
      return pk * (x0 - x_0) + y_0;
    }
  }
}
