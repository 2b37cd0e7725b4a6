/*
 * Checks the interpolation helpers and Horner's scheme on small inputs whose results can be worked
 * by hand, compared to ten decimal places.
 */
using Algorithms;
using Xunit;

namespace Foundation.Tests
{
    public class AlgorithmsTests
    {
        [Fact]
        public void LagrangeInterpolatesBetweenTwoNodes()
        {
            // The line through (0, 1) and (2, 5) rises 2 per unit, so at x = 1 it gives 1 + 2 = 3.
            Assert.Equal(3.0, Interpolation.Lagrange(1, new double[] { 0, 2 }, new double[] { 1, 5 }), 10);
        }

        [Fact]
        public void StraightLineAndNonConformityUseTheEndNodes()
        {
            var x = new double[] { 0, 1, 2 };
            var y = new double[] { 0, 3, 2 };
            // The end nodes (0, 0) and (2, 2) give the line y = x, so x = 4 yields 4 even outside
            // the nodes. The middle node (1, 3) sits 3 − 1 = 2 above that line.
            Assert.Equal(4.0, Interpolation.StraightLine(4, x, y), 10);
            Assert.Equal(2.0, Interpolation.NonConformity(x, y), 10);
        }

        [Fact]
        public void HornerGivesPolynomialAndDerivative()
        {
            // 2x² + 3x + 1 at x = 2.
            var p = new Horner(new double[] { 2, 3, 1 });
            // Coefficients run from the highest power: 2·4 + 3·2 + 1 = 15, and the derivative 4x +
            // 3 gives 11.
            Assert.Equal(15.0, p.Value(2), 10);
            Assert.Equal(11.0, p.Derivative1(2), 10);
        }
    }
}
