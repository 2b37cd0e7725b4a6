/*
 * Tests the helpers that switch a transmitter's test points between scalable fractions and fixed
 * values on the output span. It also tests the status codes of the CommunicationException thrown
 * for an undefined scalability mode and for an instrument without test points.
 */
using System.Collections.Generic;
using DordaLixInterface;
using Xunit;

namespace Interfaces.Tests
{
    public class DordaLixInterfaceTests
    {
        [Fact]
        public void ScalableTestPointsBecomeFixedOnTheOutputSpan()
        {
            var xmtr = new InstrumentXmtr();
            xmtr.Output = new IOBlockElectrical { Low = new Value(4.0), High = new Value(20.0) };
            xmtr.CalibrationProcedure.TestPointsOnOutput = true;
            xmtr.CalibrationProcedure.TestPointScalabilityMode = ProcedureBase.TestPointScalabilityModes.Scalable;
            xmtr.CalibrationProcedure.TestPoints = new List<TestPoint> { new TestPoint(new Value(0.25)), new TestPoint(new Value(1.0)) };

            // The mode switches to Fixed and each fraction becomes a value on the 4..20 output.
            CIHelpers.TestPointsToFixedValues(xmtr);

            Assert.Equal(ProcedureBase.TestPointScalabilityModes.Fixed, xmtr.CalibrationProcedure.TestPointScalabilityMode);
            // The fraction 0.25 of the 4..20 span gives 4 + 0.25 × (20 − 4) = 8, and 1.0 gives 20.
            Assert.Equal(8.0, (double)xmtr.CalibrationProcedure.TestPoints[0].Value, 6);
            Assert.Equal(20.0, (double)xmtr.CalibrationProcedure.TestPoints[1].Value, 6);

            // Converting back must restore the fraction, so the two helpers undo each other on
            // this span: 8 gives (8 − 4) / 16 = 0.25.
            CIHelpers.TestPointsToScalableValues(xmtr);
            Assert.Equal(0.25, (double)xmtr.CalibrationProcedure.TestPoints[0].Value, 6);
        }

        [Fact]
        public void ConversionRefusesUndefinedModeAndInstrumentsWithoutTestPoints()
        {
            var xmtr = new InstrumentXmtr();
            xmtr.CalibrationProcedure.TestPointScalabilityMode = ProcedureBase.TestPointScalabilityModes.Undefined;
            var ex = Assert.Throws<CommunicationException>(() => CIHelpers.TestPointsToFixedValues(xmtr));
            Assert.Equal(ComStatus.ERR_INVALID_TEST_POINT_SCALABILITY_MODE, ex.Status);
            // A new InstrumentSwitch is refused with a different status, no test points defined,
            // rather than the mode error.
            ex = Assert.Throws<CommunicationException>(() => CIHelpers.TestPointsToFixedValues(new InstrumentSwitch()));
            Assert.Equal(ComStatus.ERR_NO_TEST_POINTS_DEFINED, ex.Status);
        }
    }
}
