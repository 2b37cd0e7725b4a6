/*
 * Models a resistance temperature detector as a measuring sensor whose electrical output is a
 * resistance in ohms, computed from temperature. The constructor fixes R0 from the sensor type.
 * Each evaluation first picks a coefficient set for the temperature and the current temperature
 * scale from a static table of resistance-ratio pieces. It loads that set into the shared Horner
 * evaluator and scales the result by R0. Sensors of one family share one table, so only R0
 * separates, say, a 100 and a 1000 ohm platinum element; the wire count is a public field that
 * round-trips through XML with the base sensor values.
 */
using System;
using System.Xml;
using Algorithms;
using ValtaRa.Constants;

namespace ValtaRa
{
    /// <summary>
    /// RTD sensor, ou para valor nominal da resistência.	
    /// </summary>
    [Serializable]
    public class SensorRTD : MeasSensor
    {
        /// <summary>
        /// Factor that multiplies every table ratio, so the output is proportional to it; being
        /// readonly, it is set only by the constructor's switch. Some types take a value other than
        /// the number in their name, such as 98.129 for RTD_PT100_3923 or 1816.81 for
        /// RTD_NIFE2000_527.
        /// </summary>
        public readonly double R0;
        /// <summary>
        /// Defaults to 2 and is stored as the WireCount attribute; the resistance calculation in
        /// this class does not read it.
        /// </summary>
        public int WiresNbr = 2;

        /// <summary>
        /// The base constructor stores the type in _type, which the switch below reads. The unit
        /// and the Horner instance are set before the switch, so a sensor whose type falls to the
        /// default still has an evaluator.
        /// </summary>
        public SensorRTD( int snsrType ) : base( snsrType )
        {
            _elOutUnit = new MeasUnit( Unit.ohm );
            polySnsr = new Horner();

            // Maps each type to R0 only, because the coefficient table is chosen later for each
            // temperature. A new type therefore needs a case here and another in SelectPolynomial.
            switch ( (Sensors)_type)
            {
                case Sensors.RTD_PT1000_375:
                    R0 = 1000;
                    break;

                case Sensors.RTD_PT100_375:
                    R0 = 100;
                    break;

                case Sensors.RTD_PT1_375:
                    R0 = 1;
                    break;

                case Sensors.RTD_PT1000_385:
                    R0 = 1000;
                    break;

                case Sensors.RTD_PT500_385:
                    R0 = 500;
                    break;

                case Sensors.RTD_PT400_385:
                    R0 = 400;
                    break;

                case Sensors.RTD_PT200_385:
                    R0 = 200;
                    break;

                case Sensors.RTD_PT100_385:
                    R0 = 100;
                    break;

                case Sensors.RTD_PT50_385:
                    R0 = 50;
                    break;

                case Sensors.RTD_PT1_385:
                    R0 = 1;
                    break;

                case Sensors.RTD_PT100_389:
                    R0 = 100;
                    break;

                case Sensors.RTD_PT1_389:
                    R0 = 1;
                    break;

                case Sensors.RTD_PT500_391:
                    R0 = 500;
                    break;

                case Sensors.RTD_PT100_391:
                    R0 = 100;
                    break;

                case Sensors.RTD_PT1_391:
                    R0 = 1;
                    break;

                case Sensors.RTD_100II_3910:
                    R0 = 100;
                    break;

                case Sensors.RTD_50II_3910:
                    R0 = 50;
                    break;

                case Sensors.RTD_PT100_3916:
                    R0 = 100;
                    break;

                case Sensors.RTD_PT100_3923:
                    R0 = 98.129;
                    break;

                case Sensors.RTD_PT10_3923:
                    R0 = 10;
                    break;

                case Sensors.RTD_PT1_3923:
                    R0 = 1;
                    break;

                case Sensors.RTD_PT500_3926:
                    R0 = 500;
                    break;

                case Sensors.RTD_PT470_3926:
                    R0 = 470;
                    break;

                case Sensors.RTD_PT200_3926:
                    R0 = 200;
                    break;

                case Sensors.RTD_PT100_3926:
                    R0 = 100;
                    break;

                case Sensors.RTD_PT25_3926:
                    R0 = 25;
                    break;

                case Sensors.RTD_PT1_3926:
                    R0 = 1;
                    break;

                case Sensors.RTD_PT_50_3910:
                    R0 = 50;
                    break;

                case Sensors.RTD_PT_46_3910:
                    R0 = 46;
                    break;

                case Sensors.RTD_NI1000_672:
                    R0 = 1000;
                    break;

                case Sensors.RTD_NI120_672:
                    R0 = 120;
                    break;

                case Sensors.RTD_NI100_672:
                    R0 = 100;
                    break;

                case Sensors.RTD_NI50_672:
                    R0 = 50;
                    break;

                case Sensors.RTD_NI1_672:
                    R0 = 1;
                    break;

                case Sensors.RTD_CU100_427:
                    R0 = 100;
                    break;

                case Sensors.RTD_CU10_427:
                    R0 = 9.035;
                    break;

                case Sensors.RTD_CU1_427:
                    R0 = 1;
                    break;

                case Sensors.RTD_NIFE604_518:
                    R0 = 604;
                    break;

                case Sensors.RTD_NIFE1_518:
                    R0 = 1;
                    break;

                case Sensors.RTD_NIFE2000_527:
                    R0 = 1816.81;
                    break;

                case Sensors.RTD_NIFE1000_527:
                    R0 = 908.4;
                    break;

                case Sensors.RTD_NIFE1_527:
                    R0 = 1;
                    break;

                case Sensors.RTD_NIFE3000_262:
                    R0 = 3266;
                    break;

                case Sensors.RTD_NIFE1_262:
                    R0 = 1;
                    break;

                // A type without a table keeps R0 = 0, and SelectPolynomial reports it as not
                // supported.
                default:
                    R0 = 0;
                    break;
            }
        }

        /// <summary>
        /// Resistance is R0 times the ratio polynomial at t. Example: RTD_PT100_385 at 100 on ITS90
        /// uses the 0..850 piece {-5.775E-07, 0.0039083, 1}, giving 1 + 0.39083 - 0.005775 =
        /// 1.385055, so the result is 138.5055 ohms.
        /// </summary>
        public override double ElOutValue( double t )
        {
            // Coefficients are reloaded on every call because the piece that applies depends on t,
            // and polySnsr is shared with ElOut1Derive. Evaluating without this step would use
            // whatever set the previous call left behind.
            SelectPolynomial( t );
            return R0 * polySnsr.Value( t );
        }

        /// <summary>
        /// Slope of resistance against temperature, R0 times the polynomial's first derivative. For
        /// the same RTD_PT100_385 at 100 on ITS90: 0.0039083 + 2 × (-5.775E-07) × 100 = 0.0037928,
        /// times 100 gives 0.37928 ohm per degree.
        /// </summary>
        public override double ElOut1Derive( double t )
        {
            SelectPolynomial( t );
            return R0 * polySnsr.Derivative1( t );
        }

        /// <summary>
        /// Groups the types by coefficient family and writes into polySnsr the A coefficients of
        /// the range that SearchRange returns for t and _tempScale. R0 plays no part here, so every
        /// member of a group follows the same ratio curve.
        /// </summary>
        private void SelectPolynomial( double t )
        {
            // A type not listed here has no table and is reported as not supported.
            switch ( (Sensors)_type )
            {
                case Sensors.RTD_PT1000_375:
                case Sensors.RTD_PT100_375:
                case Sensors.RTD_PT1_375:
                    polySnsr.Coeffs = SearchRange( t, PT_1_375, _tempScale ).A;
                    break;

                case Sensors.RTD_PT1000_385:
                case Sensors.RTD_PT500_385:
                case Sensors.RTD_PT400_385:
                case Sensors.RTD_PT200_385:
                case Sensors.RTD_PT100_385:
                case Sensors.RTD_PT50_385:
                case Sensors.RTD_PT1_385:
                    polySnsr.Coeffs = SearchRange( t, PT_1_385, _tempScale ).A;
                    break;

                case Sensors.RTD_PT100_389:
                case Sensors.RTD_PT1_389:
                    polySnsr.Coeffs = SearchRange( t, PT_1_389, _tempScale ).A;
                    break;

                case Sensors.RTD_PT100_391:
                case Sensors.RTD_PT500_391:
                case Sensors.RTD_PT1_391:
                    polySnsr.Coeffs = SearchRange( t, PT_1_391, _tempScale ).A;
                    break;

                case Sensors.RTD_100II_3910:
                case Sensors.RTD_50II_3910:
                    polySnsr.Coeffs = SearchRange( t, PT_1P_391, _tempScale ).A;
                    break;

                case Sensors.RTD_PT100_3916:
                    polySnsr.Coeffs = SearchRange( t, PT_100_3916, _tempScale ).A;
                    break;

                case Sensors.RTD_PT100_3923:
                case Sensors.RTD_PT10_3923:
                case Sensors.RTD_PT1_3923:
                    polySnsr.Coeffs = SearchRange( t, PT_1_3923, _tempScale ).A;
                    break;

                case Sensors.RTD_PT500_3926:
                case Sensors.RTD_PT470_3926:
                case Sensors.RTD_PT200_3926:
                case Sensors.RTD_PT25_3926:
                case Sensors.RTD_PT1_3926:
                case Sensors.RTD_PT100_3926:
                    polySnsr.Coeffs = SearchRange( t, PT_1_3926, _tempScale ).A;
                    break;

                case Sensors.RTD_PT_50_3910:
                case Sensors.RTD_PT_46_3910:
                    polySnsr.Coeffs = SearchRange( t, PT_46_3910, _tempScale ).A;
                    break;

                case Sensors.RTD_NI1000_672:
                case Sensors.RTD_NI100_672:
                case Sensors.RTD_NI50_672:
                case Sensors.RTD_NI1_672:
                case Sensors.RTD_NI120_672:
                    polySnsr.Coeffs = SearchRange( t, NI_1_672, _tempScale ).A;
                    break;

                case Sensors.RTD_CU100_427:
                case Sensors.RTD_CU1_427:
                case Sensors.RTD_CU10_427:
                    polySnsr.Coeffs = SearchRange( t, CU_1_427, _tempScale ).A;
                    break;

                case Sensors.RTD_NIFE604_518:
                case Sensors.RTD_NIFE1_518:
                    polySnsr.Coeffs = SearchRange( t, NIFE_1_518, _tempScale ).A;
                    break;

                case Sensors.RTD_NIFE2000_527:
                case Sensors.RTD_NIFE1000_527:
                case Sensors.RTD_NIFE1_527:
                    polySnsr.Coeffs = SearchRange( t, NIFE_1_527, _tempScale ).A;
                    break;

                case Sensors.RTD_NIFE3000_262:
                case Sensors.RTD_NIFE1_262:
                    polySnsr.Coeffs = SearchRange( t, NIFE_1_262, _tempScale ).A;
                    break;

                default:
                    throw new Exceptions.EDorvelin( Exceptions.ErrCodes.SensorNotSupported, "Sensor type: " + _type.ToString() );
            }
        }

        /// <summary>
        /// Used when loading settings. The stored type first runs the snsrType switch that sets R0
        /// and the evaluator; the other values then come from the XML.
        /// </summary>
        internal SensorRTD( XmlTextReader xmlRd ) : this( XmlConvert.ToInt32( xmlRd.GetAttribute( "Type" ) ) )
        {
            // Runs after the chained constructor, so values read from XML replace the defaults set
            // there, such as WiresNbr = 2.
            ReadValues( xmlRd );
        }

        /// <summary>
        /// WireCount is read with GetAttribute while the reader still sits on the sensor element.
        /// That happens after the base attributes and before base.ReadElements, which reads the
        /// element content.
        /// </summary>
        protected override void ReadValues( XmlTextReader xmlRd )
        {
            base.ReadValues( xmlRd );
            // XmlConvert.ToInt32 throws if the attribute is missing or not an integer, so loading
            // fails instead of keeping the default of 2.
            WiresNbr = XmlConvert.ToInt32( xmlRd.GetAttribute( "WireCount" ) );
            base.ReadElements( xmlRd );
        }

        /// <summary>
        /// The element is named after the runtime type, here SensorRTD. WireCount is written right
        /// after WriteStartElement because attributes must be written before any child content that
        /// base.WriteValues may emit.
        /// </summary>
        internal override void WriteValues( XmlTextWriter xmlWr )
        {
            xmlWr.WriteStartElement( GetType().Name );
            xmlWr.WriteAttributeString( "WireCount", XmlConvert.ToString( WiresNbr ) );
            base.WriteValues( xmlWr );
            xmlWr.WriteEndElement();
        }

        /// <summary>
        /// Each entry gives a temperature scale, then a lower and an upper bound, then the
        /// coefficients. The constant 1 comes last, so the ratio is 1 at 0 degrees. Below 0 the
        /// second coefficient is -100 times the first, e.g. -100 × -6E-12 = 6E-10, and above 0 only
        /// the last three terms remain, which joins the two pieces at 0.
        /// </summary>
        private static SnsrRnge[] PT_1_375 = new SnsrRnge[]
        {//                                          BT    EX    a   b    c    d    e
            new SnsrRnge( TempScales.IPTS68,     -200,    0, new double[ 5] { -6E-12,       6E-10, -6.01888E-07,   0.0038102, 1 } ),
            new SnsrRnge( TempScales.IPTS68,        0,  850, new double[ 3] { -6.01888E-07,          0.0038102, 1 } ),
        };

        /// <summary>
        /// Holds pieces for both scales, and the _tempScale passed to SearchRange decides which
        /// pair applies. The ITS90 and IPTS68 coefficients differ slightly, for example 0.0039083
        /// against 0.00390802 for the linear term.
        /// </summary>
        private static SnsrRnge[] PT_1_385 = new SnsrRnge[]
        {
            new SnsrRnge( TempScales.ITS90,     -200,    0, new double[ 5] { -4.183E-12,      4.183E-10, -5.775E-07,   0.0039083, 1 }   ),
            new SnsrRnge( TempScales.ITS90,        0,  850, new double[ 3] { -5.775E-07,      0.0039083, 1 } ),
            new SnsrRnge( TempScales.IPTS68,    -200,    0, new double[ 5] { -4.2735E-12,     4.2735E-10, -5.802E-07, 0.00390802, 1 }   ),
            new SnsrRnge( TempScales.IPTS68,       0,  850, new double[ 3] { -5.802E-07,    0.00390802, 1 } ),
        };

        private static SnsrRnge[] PT_1_389 = new SnsrRnge[]
        {
            new SnsrRnge( TempScales.IPTS68,    -200,    0, new double[ 5] { -6.15276E-12,    6.15276E-10, -5.87828E-07, 0.00394815, 1 } ),
            new SnsrRnge( TempScales.IPTS68,       0,  850, new double[ 3] { -5.87828E-07,   0.00394815, 1 }),
        };

        private static SnsrRnge[] PT_1_391 = new SnsrRnge[]
        {
            new SnsrRnge( TempScales.IPTS68,    -200,    0, new double[ 5] { -4.2325E-12,     4.2325E-10, -5.8495E-07,  0.0039692, 1 } ),
            new SnsrRnge( TempScales.IPTS68,       0,  850, new double[ 3] { -5.8495E-07,    0.0039692, 1 }),
        };

        /// <summary>
        /// Unlike the other platinum tables it reaches 1100. Around 600 a narrow two-coefficient
        /// piece is linear, from 599.6355 to 600.3650 on ITS90 and between the two long IPTS68
        /// bounds on IPTS68, and the quadratic pieces on either side use the same coefficients.
        /// </summary>
        private static SnsrRnge[] PT_1P_391 = new SnsrRnge[]
        {
            new SnsrRnge( TempScales.ITS90,     -200,      0, new double[ 5] { -4.3303E-12,     4.3303E-10, -5.8290E-07,  0.0039692, 1 } ),
            new SnsrRnge( TempScales.ITS90,        0,  599.6355,  new double[ 3] { -5.8290E-07,     0.0039692, 1 }),
            new SnsrRnge( TempScales.ITS90,  599.6355,  600.3650,  new double[ 2] {  1.63428417603E-03, 2.19050930058 } ),
            new SnsrRnge( TempScales.ITS90,  600.3650,      1100,  new double[ 3] { -5.8290E-07,      0.0039692, 1 }),
            
            new SnsrRnge( TempScales.IPTS68,    -200,       0,  new double[ 5] { -4.3558E-12,     4.3558E-10, -5.8470E-07,  0.00396847, 1 } ),
            new SnsrRnge( TempScales.IPTS68,       0,  599.438043805524,  new double[ 3] { -5.8470E-07,     0.00396847, 1 }),
            new SnsrRnge( TempScales.IPTS68,  599.438043805524, 600.563124911839, new double[ 2] { 1.63188235025E-03, 2.19054163624282 } ),
            new SnsrRnge( TempScales.IPTS68,  600.563124911839,     1100,  new double[ 3] { -5.8470E-07,    0.00396847, 1 }),
        };

        /// <summary>
        /// Covers -200 to 600, and the linear term is written with one digit fewer above 0
        /// (0.00398153) than below (0.003981531).
        /// </summary>
        private static SnsrRnge[] PT_100_3916 = new SnsrRnge[]
        {
            new SnsrRnge( TempScales.IPTS68,    -200,   0, new double[ 5] { -4.35453E-12,   4.35453E-10, -5.853116E-07,  0.003981531, 1 } ),
            new SnsrRnge( TempScales.IPTS68,       0,  600, new double[ 3] { -5.853116E-07,   0.00398153, 1 }),
        };

        private static SnsrRnge[] PT_1_3923 = new SnsrRnge[]
        {
            new SnsrRnge( TempScales.IPTS68,    -200,   0, new double[ 5] { -4.0E-12,     4.0E-10, -5.87E-07,  0.0039848, 1 } ),
            new SnsrRnge( TempScales.IPTS68,       0,  850, new double[ 3] { -5.87E-07,    0.0039848, 1 }),
        };

        private static SnsrRnge[] PT_1_3926 = new SnsrRnge[]
        {
        };

        private static SnsrRnge[] PT_46_3910 = new SnsrRnge[]
        {
        };

        /// <summary>
        /// Cubic pieces 30 degrees wide run from -80 to 240, followed by a last piece of 20 degrees
        /// up to 260. The pieces meeting at 0 both have constant 1.0, so the ratio there is exactly
        /// 1, while the others carry constants near 1 such as 0.998038 or 1.43736.
        /// </summary>
        private static SnsrRnge[] NI_1_672 = new SnsrRnge[]
        {
            new SnsrRnge( TempScales.IPTS68,   -80, -60, new double[4] {   1.88301E-08,   	 4.51922E-06,   0.00577901, 0.998038 }),
	        new SnsrRnge( TempScales.IPTS68,   -60, -30, new double[4] {   2.58489E-08,	     5.78261E-06,   0.00585481, 0.999555 }),
	        new SnsrRnge( TempScales.IPTS68,   -30,   0, new double[4] {   4.23487E-08,        7.26759E-06,   0.00589936, 			 1.0 }),
	        new SnsrRnge( TempScales.IPTS68,     0 ,  30, new double[4] {   1.15464E-08,        7.26759E-06,   0.00589936, 			 1.0 }),
	        new SnsrRnge( TempScales.IPTS68,    30,	  60, new double[4] {   7.14468E-09,        7.66375E-06,   0.00588747, 1.00012 }),
	        new SnsrRnge( TempScales.IPTS68,    60,   90, new double[4] {   -3.08809E-09,       9.50564E-06,   0.00577696, 1.00233 }),
	        new SnsrRnge( TempScales.IPTS68,	90,	 120, new double[4] {   8.29409E-09,        6.43246E-06,    0.00605347, 0.994032 }),
	        new SnsrRnge( TempScales.IPTS68,   120,  150, new double[4] {   7.75926E-10,        9.13899E-06,    0.00572876, 1.00702 }),
	        new SnsrRnge( TempScales.IPTS68,   150,  180, new double[4] {   3.48985E-08,       -6.21616E-06,   0.00803204, 0.891859 }),
	        new SnsrRnge( TempScales.IPTS68,   180,  210, new double[4] {  3.24696E-08,        -4.90454E-06,  0.00779594,  0.906025 }),
	        new SnsrRnge( TempScales.IPTS68,   210,  240, new double[4] {   1.11491E-08,       8.52733E-06,   0.00497525, 1.10347 }),
	        new SnsrRnge( TempScales.IPTS68,   240,  260, new double[4] {   -1.30033E-08,       2.5917E-05,   0.000801716, 1.43736 })
        };

        /// <summary>
        /// Quadratic outer pieces surround a linear middle from -50 to 150, where the ratio is
        /// 0.0042743 t + 1. At 100 that is 1.42743, so RTD_CU100_427 reads 142.743 ohms and
        /// RTD_CU10_427, with R0 = 9.035, reads about 12.897.
        /// </summary>
        private static SnsrRnge[] CU_1_427 = new SnsrRnge[]
        {
            new SnsrRnge( TempScales.IPTS68, -200, -50, new double[3] {  -8.7213360552E-07,  0.004243484073192, 1.0006401588592 } ),
            new SnsrRnge( TempScales.IPTS68,  -50, 150, new double[2] { 0.0042743,  1.0 }),
            new SnsrRnge( TempScales.IPTS68,  150, 260, new double[3] {  3.9999955314E-08, 0.004298106304006, 0.9955290554046 }),
        };

        private static SnsrRnge[] CU_1_426 = new SnsrRnge[]
        {
            new SnsrRnge( TempScales.IPTS68, -70,  0, new double[3] { -3.2736120327E-07, -3.273612032736E-07, 0.0042501658925 } ),
            new SnsrRnge( TempScales.IPTS68,   0, 150, new double[2] { 0.004260119442601, 1.0 }),
        };

        private static SnsrRnge[] CU_1M_428 = new SnsrRnge[]
        {
	        new SnsrRnge( TempScales.IPTS68,   -200,   -185.112376824818,  new double[] {   0.00411,   0.943693 }),
            new SnsrRnge( TempScales.IPTS68,   -185.112376824818, -184.899330294632,   new double[] {   0.002167924300840, 0.58419075135473 }),
            new SnsrRnge( TempScales.IPTS68,   -184.899330294632, -100.26224985462,  new double[] {1.15E-09, -5E-07, 0.004285, 1 } ),
            new SnsrRnge( TempScales.IPTS68,   -100.26224985462,    -99.739776626331,  new double[] {   6.26598684893E9, 6.26598684893E9, 122.0 }),
            new SnsrRnge( TempScales.IPTS68,   -99.739776626331, -10.023364485981,  new double[] { -5E-07,     0.004285,                1 } ),
            new SnsrRnge( TempScales.IPTS68,    -10.023364485981, -9.976717049814,  new double[] {   0.00643125950074, 1.02146250733957 } ),
            new SnsrRnge( TempScales.IPTS68,    -9.976717049814,  200,   new double[] {   0.00428,      1 })
        };

        /// <summary>
        /// Both pieces are quadratics with constant 1.0, so the ratio is 1 at 0 from either side.
        /// Only the slopes differ across 0, 0.00468699 below and 0.00459818 above, and the pieces
        /// cover -100 to 205.
        /// </summary>
        private static SnsrRnge[] NIFE_1_518 = new SnsrRnge[]
        {
            new SnsrRnge( TempScales.IPTS68,	-100,		0,	 new double[] { 8.58992E-06,	   0.00468699,	1.0     } ),
	        new SnsrRnge( TempScales.IPTS68,	0,		205,	 new double[] { 5.89404E-06,	   0.00459818,	1.0     } )
        };

        /// <summary>
        /// The two cubics share the quadratic, linear and constant terms and differ only in the
        /// cubic coefficient. So the value and first derivative match at 0, where the ratio is 1
        /// and the slope is 0.00463189.
        /// </summary>
        private static SnsrRnge[] NIFE_1_527 = new SnsrRnge[]
        {
            new SnsrRnge( TempScales.IPTS68,	-100,		0,	 new double[] { -1.72771E-08,  6.96196E-06,	0.00463189,	1.0	    } ),
	        new SnsrRnge( TempScales.IPTS68,	0,		205,	 new double[] { -5.71203E-09,  6.96196E-06,	0.00463189,	1.0       } )
        };

        /// <summary>
        /// A cubic below 0 meets a quadratic above it, both with constant 1.0. The linear terms
        /// differ slightly, 0.0026816 against 0.0026795, so the slope jumps a little at 0.
        /// </summary>
        private static SnsrRnge[] NIFE_1_262 = new SnsrRnge[]
        {
            new SnsrRnge( TempScales.IPTS68,	-100,	0,	new double[] { 2.28742E-10,	-5.99684E-07	,   0.0026816,	1.0	} ),
	        new SnsrRnge( TempScales.IPTS68,	0,	205,	new double[] { -5.85579E-07,         0.0026795,	1.0	    } )
        };
    }
}
