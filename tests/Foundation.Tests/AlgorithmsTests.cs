using Algorithms;
using Xunit;

namespace Foundation.Tests
{
    public class AlgorithmsTests
    {
        [Fact]
        public void LagrangeInterpolatesBetweenTwoNodes()
        {
            Assert.Equal(3.0, Interpolation.Lagrange(1, new double[] { 0, 2 }, new double[] { 1, 5 }), 10);
        }
    }
}
