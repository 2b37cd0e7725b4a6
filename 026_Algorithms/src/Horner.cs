using System;

namespace Algorithms
{
  /// <summary>
  /// <para>Calculating the values of a real polynomial and its first derivative by the Horner scheme for a given value of a real argument x.</para>
  /// <para>Вычисления значения вещественного полинома и его первой производной по схеме Горнера для заданного значения вещественного аргумента x.</para>
  /// </summary>
  [Serializable]
  public class Horner
  {
    /// <summary>
    /// Defines the a
    /// </summary>
    private double[] a;

    /// <summary>
    /// Initializes a new instance of the <see cref="Horner"/> class.
    /// </summary>
    public Horner()
    { }

    /// <summary>
    /// Initializes a new instance of the <see cref="Horner"/> class.
    /// </summary>
    /// <param name="aa">The aa<see cref="double[]"/></param>
    public Horner(double[] aa)
    {
      // The array is stored by reference, not copied, so later changes the caller makes to it
      // change the results.
      a = aa;
    }

    /// <summary>
    /// Gets or sets the Coeffs
    /// </summary>
    public double[] Coeffs
    {
      // Returns the stored array itself; editing it changes the polynomial. It is null after the
      // parameterless constructor, and then Value and Derivative1 throw.
      get { return a; }
      set { a = value; }
    }

    // ********************************************* //
    //	<summary>
    //	Вычисления значения полинома  для
    //	заданного значения аргумента
    //	</summary>
    /// <summary>
    /// The Value
    /// </summary>
    /// <param name="x">The x<see cref="double"/></param>
    /// <returns>The <see cref="double"/></returns>
    public virtual double Value(double x)
    {
      return Value(x, a.Length, a);
    }

    /// <summary>
    /// The Value
    /// </summary>
    /// <param name="x">The x<see cref="double"/></param>
    /// <param name="a">The a<see cref="double[]"/></param>
    /// <returns>The <see cref="double"/></returns>
    public static double Value(double x, double[] a)
    {
      return Value(x, a.Length, a);
    }

    /// <summary>
    /// The Value
    /// </summary>
    /// <param name="x">The x<see cref="double"/></param>
    /// <param name="n">The n<see cref="int"/></param>
    /// <param name="a">The a<see cref="double[]"/></param>
    /// <returns>The <see cref="double"/></returns>
    private static double Value(double x, int n, double[] a)
    {
      // Coefficients run from the highest power down, a[0] being the leading one. For {2,3,1} at
      // x=2: b=2, then 7, then 15, which is 2x²+3x+1. An empty array gives 0.
      double b = 0;
      for (int i = 0; i < n; i++)
      {
        // One multiply and one add per coefficient; no powers of x are formed.
        b = b * x + a[i];
      }

      return b;
    }
    // ********************************************* //
    //	<summary>
    //	Вычисления значения первой производной
    //	полинома для заданного значения аргумента
    //	</summary>
    /// <summary>
    /// The Derivative1
    /// </summary>
    /// <param name="x">The x<see cref="double"/></param>
    /// <returns>The <see cref="double"/></returns>
    public virtual double Derivative1(double x)
    {
      return Derivative1(x, a.Length, a);
    }

    /// <summary>
    /// The Derivative1
    /// </summary>
    /// <param name="x">The x<see cref="double"/></param>
    /// <param name="a">The a<see cref="double[]"/></param>
    /// <returns>The <see cref="double"/></returns>
    public static double Derivative1(double x, double[] a)
    {
      return Derivative1(x, a.Length, a);
    }

    /// <summary>
    /// The Derivative1
    /// </summary>
    /// <param name="x">The x<see cref="double"/></param>
    /// <param name="n">The n<see cref="int"/></param>
    /// <param name="a">The a<see cref="double[]"/></param>
    /// <returns>The <see cref="double"/></returns>
    private static double Derivative1(double x, int n, double[] a)
    {
      // n1 walks the coefficients from the front while i is the power that coefficient carries,
      // from n-1 down to 1.
      int n1 = 0;
      double c = 0;
      // The loop stops before i=0 because the constant term drops out of the derivative. One
      // coefficient or none gives 0.
      for (int i = n - 1; i > 0; i--)
      {
        // For {2,3,1} at x=2: c=2*2=4, then 4*2+3*1=11, which is 4x+3 at x=2.
        c = c * x + a[n1++] * i;
      }

      return c;
    }
  }
}
