/*
 * Defines three measurement sensor kinds on top of MeasSensor: thermocouples, Callendar-van Dusen
 * sensors and pH sensors. On each ElOutValue or ElOut1Derive call, a thermocouple first takes a
 * coefficient range from the static table for its type. The range is matched against t and the
 * sensor's scale (ITS90 or IPTS68), and its coefficients are loaded into the evaluator held in
 * polySnsr before evaluation. Type K also adds an exponential term through HornerK. Each class
 * round-trips through XML: reader constructors take base data first and child elements last, and
 * WriteValues writes the same layout under an element named after the runtime type.
 */
using System;
using System.Xml;
using ValtaRa.Constants;
using ValtaRa.Exceptions;
using Algorithms;

namespace ValtaRa
{
	/// <summary>
	/// Thermocouple sensor type
	/// </summary>
	[Serializable]
	public class SensorTC : MeasSensor
	{
		// thermocouple-specific data fields
		public RefJunction RJ;

		// nested helper-class to store data for polynomials
		private class SnsrRngeK : SnsrRnge
		{
			/// <summary>
			/// Amplitude of the type-K exponential term. It is 0.0 in the ranges below 0 °C, which
			/// makes HornerK skip that term entirely.
			/// </summary>
			private double _e0; // coefficient
			/// <summary>
			/// Centre of the exponential term in Celsius: 126.9686 for ITS90 and 127.0 for IPTS68
			/// in the range from 0 to 1372.
			/// </summary>
			private double _t0; // e-hi-temp

			/// <summary>
			/// Passes scale, limits and coefficients to SnsrRnge unchanged and keeps the two
			/// exponential-term constants alongside them.
			/// </summary>
			public SnsrRngeK(Constants.TempScales ts, double xmn, double xmx, double e0, double t0, double[] poly) : base(ts, xmn, xmx, poly) { _e0 = e0; _t0 = t0; }

			public double E0 { get { return _e0; } }
			public double T0 { get { return _t0; } }
		};

		// nested helper-class that represents type-K approximation, refer to NIST 175-4
		[Serializable]
		private class HornerK : Horner
		{
			/// <summary>
			/// Copied from the SnsrRngeK on each Coeffs assignment. Value adds _e0 * exp(-0.5 *
			/// tt^2) with tt = (t - _t0) / 65, and Derivative1 subtracts _e0 * tt * exp(-0.5 *
			/// tt^2) / 65, the slope of that term. Example, ITS90 at t = 0: tt = -126.9686 / 65 ≈
			/// -1.9534, exp(-0.5 * 3.8157) ≈ 0.1484, so the added term is about 0.1185976 * 0.1484
			/// ≈ 0.0176.
			/// </summary>
			private double _e0; // coefficient
			/// <summary>
			/// Copied along with _e0. At t = _t0 the exponential is 1 and tt is 0, so Value adds
			/// exactly _e0 and Derivative1 adds nothing.
			/// </summary>
			private double _t0; // e-hi-temp

			/// <summary>
			/// Hides the base setter rather than overriding it, so it runs only through a
			/// HornerK-typed reference. Setting Coeffs through a Horner reference loads only the
			/// array and leaves E0 and T0 from the previous range.
			/// </summary>
			public new SnsrRngeK Coeffs { set { base.Coeffs = value.A; _e0 = value.E0; _t0 = value.T0; } }

			// compute output value
			public override double Value(double t) { return base.Value(t) + (_e0 != 0 ? _e0 * ExpCompnt(T(t)) : 0); }

			// compute 1st derivative
			public override double Derivative1(double t) { double tt = T(t); return base.Derivative1(t) - (_e0 != 0 ? _e0 * tt * ExpCompnt(tt) / 65 : 0); }

			// helper routine, can be calculated only once and stored
			private double T(double t) { return (t - _t0) / 65; }

			// helper routine
			private double ExpCompnt(double t1) { return Math.Exp(-0.5 * t1 * t1); }

			/// <summary>
			/// Both constants stay 0 until Coeffs is first set, so until then Value adds no
			/// exponential term.
			/// </summary>
			public HornerK() { }
		};

		// scale B
		private static SnsrRnge[] B = new SnsrRnge[] {
		 new SnsrRnge(Constants.TempScales.ITS90  , 0.0, 630.15, new double[] {6.2990347094E-19,-1.694452924E-15, 1.5668291901E-12,-1.3257931636E-9,5.9040421171E-6,-2.46508183460E-4, 0.0}),
		 new SnsrRnge(Constants.TempScales.ITS90  , 630.15,1820.0, new double[] {-9.3791330289E-25, 9.8975640821E-21,-4.4515431033E-17, 1.1109794013E-13,-1.6835344864E-10, 1.5785280164E-7,-8.4885104785E-5, 2.857174747E-2,-3.8938168621E0}),
		 new SnsrRnge(Constants.TempScales.IPTS68 , 0.0, 1820.0, new double[] {1.3299505137E-25,-9.0928148159E-22, 2.4010367459E-18,-3.175780072E-15,2.150914975E-12,-1.430712343E-9,5.9102111169E-6,-2.4674601620E-4, 0.0}),
		};

		// scale E
		private static SnsrRnge[] E = new SnsrRnge[] {
		 new SnsrRnge(Constants.TempScales.ITS90  , -270.0        ,         0.0, new double[] {-3.4657842013E-29,-5.5827328721E-26,-3.9673619516E-23,-1.6414776355E-20,-4.3979497391E-18,-8.0370123621E-16,-1.0287605534E-13,-9.3214058667E-12,-5.9452583057E-10,-2.5800160843E-8,-7.7998048686E-7,4.5410977124E-5, 5.8665508708E-2, 0.0 }),
		 new SnsrRnge(Constants.TempScales.ITS90  , 0.0           , 1000.0           , new double[] { 3.5960899481E-28,-1.4388041782E-24, 2.1489217569E-21,-1.2536600497E-18,-1.9197495504E-16, 6.502440327E-13,-3.3056896652E-10, 2.8908407212E-8, 4.5032275582E-5, 5.8665508710E-2, 0.0 }),
		 new SnsrRnge(Constants.TempScales.IPTS68 , -270.0        ,         0.0, new double[] {-4.3671808488E-29,-7.0177980633E-26,-4.9502138782E-23,-2.0169601996E-20,-5.2575158521E-18,-9.1784535039E-16,-1.0930767375E-13,-8.8896550447E-12,-4.8719368427E-10,-1.7346270905E-8, -4.4652683347E-7,5.1667517705E-5, 5.8695857799E-2, 0.0 }),
		 new SnsrRnge(Constants.TempScales.IPTS68 , 0.0           , 1000.0           , new double[] { 2.5561127497E-25,-1.1946296815E-21, 2.3389721459E-18,-2.4850089136E-15,1.5425922111E-12,-5.4020668085E-10,5.7220358202E-8, 4.3110945462E-5, 5.8695857799E-2, 0.0 }),
		};

		// scale J
		private static SnsrRnge[] J = new SnsrRnge[] {
		 new SnsrRnge(Constants.TempScales.ITS90  , -210.0      ,   760.0, new double[] {1.5631725697E-23, -1.2538395336E-19, 2.0948090697E-16,-1.7052958337E-13,1.3228195295E-10,-8.5681065720E-8, 3.0475836930E-5,5.0381187815E-2,0.0}),
		 new SnsrRnge(Constants.TempScales.ITS90  , 760.0       ,  1200.0, new double[] {-3.0691369056E-13,1.5720819004E-9,-3.1847686701E-6,3.1787103924E-3,-1.4976127786,2.96456256810E2}),
		 new SnsrRnge(Constants.TempScales.IPTS68 , -210.0      ,   760.0, new double[] {-9.6391844859E-20, 1.9416091001E-16,-1.7022405966E-13, 1.3348825735E-10,-8.5669750464E-8, 3.0425491284E-5, 5.0372753027E-2,0.0}),
		 new SnsrRnge(Constants.TempScales.IPTS68 , 760.0       ,  1200.0, new double[] {-3.1239801752E-13,1.5949968788E-9,-3.2210174230E-6,3.2051064215E-3,-1.5059632873, 2.97217517780E2}),
		};

		// scale K
		private static SnsrRnge[] K = new SnsrRnge[] {
 new SnsrRngeK(Constants.TempScales.ITS90  , -270.0, 0.0, 0.0, 0.0, new double[] {-1.6322697486E-23, -1.9889266878E-20,-1.0451609365E-17,-3.1088872894E-15,-5.7410327428E-13,-6.7509059173E-11,-4.9904828777E-9,-3.2858906784E-7,2.3622373598E-5, 3.9450128025E-2, 0.0 }),
 new SnsrRngeK(Constants.TempScales.ITS90  ,     0.0, 1372.0, 0.1185976, 126.9686, new double[] {-1.2104721275E-26,9.7151147152E-23,-3.2020720003E-19,5.6075059059E-16,-5.6072844889E-13,3.1840945719E-10,-9.9457592874E-8,1.8558770032E-5, 3.8921204975E-2, -1.7600413686E-2 }),
 new SnsrRngeK(Constants.TempScales.IPTS68 , -270.0, 0.0, 0.0, 0.0, new double[] {-1.1382797374E-23, -1.2688801216E-20,-5.9729921255E-18,-1.5585276173E-15,-2.4757917816E-13,-2.4581670924E-11,-1.5190912392E-9,-1.6565406716E-7,2.7465251138E-5, 3.9475433139E-2, 0.0 }),
 new SnsrRngeK(Constants.TempScales.IPTS68 ,     0.0, 1372.0, 0.125, 127.0, new double[] {2.2239974336E-23,-1.2849848798E-19,2.9932909136E-16,-3.5700231258E-13,2.2835785557E-10,-7.8702374448E-8,1.6645154356E-5, 3.8918344612E-2, -1.8533063273E-2 }),
		};

		// scale N
		private static SnsrRnge[] N = new SnsrRnge[] {
		 new SnsrRnge(Constants.TempScales.ITS90  ,  -270.0             ,       0.0, new double[] {-9.3419667835E-20,-7.6089300791E-17,-2.2653438003E-14,-2.6303357716E-12,-4.6412039759E-11,-9.3841111554E-8, 1.0957484228E-5,2.6159105962E-2,0.0 }),
		 new SnsrRnge(Constants.TempScales.ITS90  ,     0.0             ,    1300.0, new double[] {-3.0682196151E-29,2.0849229339E-25,-6.0863245607E-22,9.9745338992E-19,-1.0063471519E-15,6.4311819339E-13,-2.5261169794E-10,4.3825627237E-8,1.571014188E-5,2.5929394601E-2,0.0}),
		 new SnsrRnge(Constants.TempScales.IPTS68 , -270.0              ,       0.0, new double[] {-9.5885491371E-20,-7.825068106E-17,-2.3370710645E-14,-2.7406835184E-12,-5.3592739285E-11,-9.391712847E-8,1.0933114132E-5,2.6153540164E-2,0.0}),
		 new SnsrRnge(Constants.TempScales.IPTS68 ,     0.0            ,    1300.0, new double[] {        1.9557197559E-26,-1.2150879468E-22,3.1553382729E-19,-4.4390833504E-16,      3.652666592E-13, -1.7248130773E-10, 3.1234962101E-8,1.6656127713E-5, 2.5897798582E-2, 0.0 }),
		};

		// scale R
		private static SnsrRnge[] R = new SnsrRnge[] {
		 new SnsrRnge(Constants.TempScales.ITS90  ,  -50.00             , 1064.18, new double[] {-2.8103862525E-27,1.5771648237E-23,-3.7310588619E-20,5.0077744103E-17,-4.6234766630E-14,3.5691600106E-11,-2.3885569302E-8,1.3916658978E-5,5.2896172977E-3,0.0}),
		 new SnsrRnge(Constants.TempScales.ITS90  , 1064.18             , 1664.5 , new double[] {-2.9335966817E-16,2.0530529102E-12,-7.6408594758E-9,1.5956450187E-5,-2.5206125133E-3,2.9515792532}),
		 new SnsrRnge(Constants.TempScales.ITS90  , 1664.5              , 1768.1 , new double[] {-9.3463397105E-15,-3.4589570645E-8,1.7128028047E-4,-2.6881988855E-1,1.5223211821E2}),
		 new SnsrRnge(Constants.TempScales.IPTS68 ,  -50.00             ,  630.74, new double[] {-1.537264E-20,3.849769E-17,-4.464502E-14,3.620141E-11,-2.400524E-8,1.391111E-5,5.289139E-3,0.0}),
		 new SnsrRnge(Constants.TempScales.IPTS68 ,  630.74             , 1064.43, new double[] {-2.687606E-10,2.989229E-6,8.046868E-3,-2.641801E-1}),
		 new SnsrRnge(Constants.TempScales.IPTS68 , 1064.43             , 1665.0 , new double[] {-1.9338477778E-9,8.0823631722E-6,2.8639867838E-3,1.4901700813E0}),
		 new SnsrRnge(Constants.TempScales.IPTS68 , 1665.0              , 1767.6 , new double[] {-2.22892168E-8,1.0975743164E-4,-1.6642500266E-1,9.544555959E1}),
		};

		// scale S
		private static SnsrRnge[] S = new SnsrRnge[] {
		 new SnsrRnge(Constants.TempScales.ITS90  ,  -50.00             , 1064.18, new double[] {2.7144317614E-24,-1.2506887139E-20,2.5574425179E-17,-3.3146519639E-14,3.2202882304E-11,-2.3247796869E-8,1.2593428974E-5,5.4031330863E-3,0.0}),
		 new SnsrRnge(Constants.TempScales.ITS90  , 1064.18             , 1664.5 , new double[] {1.2998960517E-14,-1.6485625921E-9,6.5480519282E-6,3.3450931134E-3,1.3290044409}),
		 new SnsrRnge(Constants.TempScales.ITS90  , 1664.5              , 1768.1 , new double[] {-9.4322369061E-15,-3.3043904699E-8,1.6369357464E-4,-2.5843051675E-1,1.4662823264E2}),
		 new SnsrRnge(Constants.TempScales.IPTS68 ,  -50.00             ,  630.74, new double[] {8.505417E-18,-2.244058E-14,2.845216E-11,-2.244822E-8,1.251977E-5,5.399578E-3,0.0}),
		 new SnsrRnge(Constants.TempScales.IPTS68 ,  630.74             , 1064.43, new double[] {1.645391E-6,8.237553E-3,-2.982448E-1}),
		 new SnsrRnge(Constants.TempScales.IPTS68 , 1064.43             , 1665.0 , new double[] {-1.5722424599E-9,6.3824648666E-6,3.4970908041E-3,1.2766292177}),
		 new SnsrRnge(Constants.TempScales.IPTS68 , 1665.0              , 1767.6 , new double[] {-2.249407085E-8,1.10886997680E-4,-1.7050295632E-1,9.784665537399599E1}),
		};

		// scale T
		private static SnsrRnge[] T = new SnsrRnge[] {
		 new SnsrRnge(Constants.TempScales.ITS90  ,  -270.00            ,       0.0, new double[] {7.9795153927E-31,1.3945027062E-27,1.0795539270E-24,4.8768662286E-22,1.4251594779E-19,2.8213521925E-17,3.8493939883E-15,3.6071154205E-13,2.2651156593E-11,9.0138019559E-10,2.0032973554E-8,1.1844323105E-7,4.4194434347E-5,3.8748106364E-2,0.0}),
		 new SnsrRnge(Constants.TempScales.ITS90  ,     0.0            ,     400.0, new double[] {   -2.7512901673E-20, 4.5479135290E-17,-3.0815758772E-14,1.0996880928E-11,-2.1882256846E-9,2.0618243404E-7,3.3292227880E-5,3.8748106364E-2,0.0}),
		 new SnsrRnge(Constants.TempScales.IPTS68 ,  -270.00            ,       0.0, new double[] {7.9795893156E-31,1.3949291026E-27,1.0803474683E-24,4.8833254364E-22,1.4281383349E-19,2.8298678519E-17,3.8648924201E-15,3.6247409380E-13,2.2766018504E-11,9.0445401187E-10,1.9974406568E-8,1.1405238498E-7,4.4123932482E-5,3.874077384E-2,0.0}),
		 new SnsrRnge(Constants.TempScales.IPTS68 ,     0.0            ,     400.0, new double[] {-2.7616878040E-20,4.5653337165E-17,-3.0927581898E-14,1.1031900550E-11,-2.1945834823E-9,2.0714183645E-7,3.3190198092E-5,3.874077384E-2,0.0}),
		};

		///Default Constructor
		public SensorTC()
		{
		}

		///Constructor with argument
		public SensorTC(int snsrType) : base(snsrType)
		{
			// Thermocouple output is in millivolts for every listed type, including those without
			// a coefficient table.
			_elOutUnit = new MeasUnit(Unit.mV);
			// Chooses the evaluator: types with a table use a plain Horner, TC_K needs HornerK for
			// its extra term, and any value not listed here is rejected.
			switch ((Sensors)_type)
			{
				case Sensors.TC_B: case Sensors.TC_E: case Sensors.TC_J:
				case Sensors.TC_N: case Sensors.TC_R: case Sensors.TC_S:
				case Sensors.TC_T: polySnsr = new Horner(); break; // thermocouple with linear

				case Sensors.TC_K: polySnsr = new HornerK(); break; // type-K sensor

				// These types leave polySnsr unassigned, and SelectPolynomial reports them as not
				// supported.
				case Sensors.TC_G: case Sensors.TC_D: case Sensors.TC_U: // not supported now
				case Sensors.TC_L: case Sensors.TC_C:
				case Sensors.EXT_TC: case Sensors.EXT_mV:
					break;

				// Any other type value stops construction with SensorNotSupported, with the
				// numeric type in the message.
				default:
					throw new EDorvelin(ErrCodes.SensorNotSupported, "Sensor type: " + _type.ToString());
			}
		}

		/// <summary>
		/// Coefficients are reloaded on every call because the range depends on t. The evaluator's
		/// coefficients are overwritten each time, so the result always uses the range chosen for
		/// this t.
		/// </summary>
		public override double ElOutValue(double t)
		{
			SelectPolynomial(t);
			return polySnsr.Value(t);
		}

		/// <summary>
		/// Uses the same range lookup as ElOutValue, so value and slope at one t come from the same
		/// coefficients. For TC_G, TC_D and the other types without a table, SelectPolynomial
		/// throws before the unassigned polySnsr is used.
		/// </summary>
		public override double ElOut1Derive(double t)
		{
			SelectPolynomial(t);
			return polySnsr.Derivative1(t);
		}

		// selects the polynomial for calculations (zone + scale)
		// t is in Celsius
		private void SelectPolynomial(double t)
		{
			// Each table holds both ITS90 and IPTS68 ranges. SearchRange receives t, the table and
			// _tempScale, and only the returned range's coefficient array is loaded, except for K.
			switch ((Constants.Sensors)_type)
			{
				case Sensors.TC_B:
					polySnsr.Coeffs = SearchRange(t, B, _tempScale).A;
					break;
				case Sensors.TC_E:
					polySnsr.Coeffs = SearchRange(t, E, _tempScale).A;
					break;
				case Sensors.TC_J:
					polySnsr.Coeffs = SearchRange(t, J, _tempScale).A;
					break;
				// The cast sends the assignment to HornerK's hiding setter, so E0 and T0 load
				// together with the array. Every entry of K is built as a SnsrRngeK, so a range
				// taken from that table can be cast back.
				case Sensors.TC_K:
					((HornerK)polySnsr).Coeffs = (SnsrRngeK)SearchRange(t, K, _tempScale);
					break;
				case Sensors.TC_N:
					polySnsr.Coeffs = SearchRange(t, N, _tempScale).A;
					break;
				// The R and S tables are split at 1064.18 and 1664.5 for ITS90, and at 630.74,
				// 1064.43 and 1665.0 for IPTS68. So t = 1000 lies in the first ITS90 range but in
				// the second IPTS68 range.
				case Sensors.TC_R:
					polySnsr.Coeffs = SearchRange(t, R, _tempScale).A;
					break;
				case Sensors.TC_S:
					polySnsr.Coeffs = SearchRange(t, S, _tempScale).A;
					break;
				case Sensors.TC_T:
					polySnsr.Coeffs = SearchRange(t, T, _tempScale).A;
					break;
				// Types without a table are not supported.
				default: throw new EDorvelin(ErrCodes.SensorNotSupported, "Sensor type: " + _type.ToString());
			}
		}

		/// <summary>
		/// The stored type goes through the int constructor first, which creates the evaluator.
		/// </summary>
		internal SensorTC(XmlTextReader xmlRd) : this(XmlConvert.ToInt32(xmlRd.GetAttribute("Type")))
		{
			// Runs after the int constructor has set the type, unit and evaluator, so ReadValues
			// only fills in data and the reference junction.
			ReadValues(xmlRd);
		}

		// internal: assigns data fields from xml-file, for tc-sensor
		protected override void ReadValues(XmlTextReader xmlRd)
		{
			// Base attributes are read while the reader is still on the sensor element, since
			// GetAttribute only sees the current element; the child elements are read only
			// afterwards.
			base.ReadValues(xmlRd);
			base.ReadElements(xmlRd);

			// If no RefJunction element is found, the reader's current element name is compared
			// with each subclass name in turn. When nothing matches, RJ keeps its previous value,
			// which is null for a sensor built from XML.
			if (XmlHelpers.MoveToNext(xmlRd, typeof(RefJunction).Name))
			{
				RJ = new RefJunction(xmlRd);
				return;
			}

			if (xmlRd.Name == typeof(ExternalRJ).Name)
			{
				// The stored mode is passed on, so an ExternalRJ written with a mode other than
				// EXTERNAL keeps it. Its constructor then reads a nested RTD or Callendar-van
				// Dusen sensor up to its own end tag.
				RJModes mode = (RJModes)XmlConvert.ToInt32(xmlRd.GetAttribute("Mode"));
				RJ = new ExternalRJ(xmlRd, mode);
				return;
			}

			if (xmlRd.Name == typeof(ManualRJ).Name)
			{
				// ManualRJ reads its QuantityValue child as Temperature; a self-closing element
				// leaves Temperature null.
				RJ = new ManualRJ(xmlRd);
				return;
			}

			// ManualRJ_0C ignores any stored content and always comes back at 0 °C with ErrRdOut
			// 0.
			if (xmlRd.Name == typeof(ManualRJ_0C).Name)
				RJ = new ManualRJ_0C(xmlRd);
		}

		// internal: writes data fields for tc-sensor
		override internal void WriteValues(XmlTextWriter xmlWr)
		{
			// The element takes the runtime type's name, and base data are written before RJ,
			// which is the order ReadValues expects. A null RJ is simply left out.
			xmlWr.WriteStartElement(GetType().Name.ToString());
			base.WriteValues(xmlWr);
			if (RJ != null)
				RJ.WriteValues(xmlWr);
			xmlWr.WriteEndElement();
		}
	}


	/// <summary>
	/// Callendar-van Dusen type sensor structure
	/// </summary>
	[Serializable]
	public class SensorCallendarVanDusen : MeasSensor
	{
		// nested structure contains common members
		public string Name; // name of the sensor = abbreviation
		/// <summary>
		/// R0 through HighLimit have no defaults; they are set by the argument constructors or read
		/// from XML attributes.
		/// </summary>
		public double R0;
		public double A;
		public double B;
		public double C;
		public double LowLimit;
		public double HighLimit;
		/// <summary>
		/// Stays 2 unless a constructor or the XML sets it.
		/// </summary>
		public int WiresNbr = 2;
		/// <summary>
		/// Is 0 after the int constructor, and 2 when read from XML without a resolution attribute.
		/// </summary>
		public int resolution;
		
		///Constructor with argument
		public SensorCallendarVanDusen(int snsrType) : base(snsrType)
		{
			// Output of this type is in ohms. Among the constructors shown, only this one creates
			// an evaluator.
			_elOutUnit = new MeasUnit(Unit.ohm);
			polySnsr = new Horner();
		}

		///Constructor with arguments
		public SensorCallendarVanDusen(string Name, double R0, double A, double B, double C, double LowLimit, double HighLimit, int WiresNbr,int resolution, bool Integral, Constants.TempScales TempScale, int iType)
		{
			// Uses the parameterless base constructor, so the unit and evaluator are not set here.
			// The field values come from the arguments, with iType as the sensor type.
			this.Name = Name;
			this.R0 = R0;
			this.A = A;
			this.B = B;
			this.C = C;
			this.LowLimit = LowLimit;
			this.HighLimit = HighLimit;
			this.WiresNbr = WiresNbr;
			this.resolution = resolution;
			this._integral = Integral;
			this._tempScale = TempScale;
			this._type = iType;

		}

		///Constructor with argument
		public SensorCallendarVanDusen(string Name, double R0, double A, double B, double C, double LowLimit, double HighLimit, int WiresNbr, int resolution, bool Integral, Constants.TempScales TempScale, int iType, int snsrType) : base(snsrType)
		{
			this.Name = Name;
			this.R0 = R0;
			this.A = A;
			this.B = B;
			this.C = C;
			this.LowLimit = LowLimit;
			this.HighLimit = HighLimit;
			this.WiresNbr = WiresNbr;
			this.resolution = resolution;
			this._integral = Integral;
			this._tempScale = TempScale;
			// The base constructor has already run with snsrType, so whatever it stored in _type
			// is replaced by iType here.
			this._type = iType;
		}

		///Returns the output value
		public override double ElOutValue(double t)
		{
			return 0;
		}

		///Returns the Derivative
		public override double ElOut1Derive(double t)
		{
			return 0;
		}

		/// <summary>
		/// Starts from the parameterless base constructor and takes the field values from the XML
		/// through ReadValues.
		/// </summary>
		internal SensorCallendarVanDusen(XmlTextReader xmlRd)
		{
			ReadValues(xmlRd);
		}

		// internal: assigns data fields from xml-file, for rtd-sensor
		protected override void ReadValues(XmlTextReader xmlRd)
		{
			base.ReadValues(xmlRd);

			// These attributes are read before ReadElements, while the reader is still on this
			// sensor's element.
			Name = xmlRd.GetAttribute("Name");
			R0 = XmlConvert.ToDouble(xmlRd.GetAttribute("R0"));
			A = XmlConvert.ToDouble(xmlRd.GetAttribute("A"));
			B = XmlConvert.ToDouble(xmlRd.GetAttribute("B"));
			C = XmlConvert.ToDouble(xmlRd.GetAttribute("C"));
			LowLimit = XmlConvert.ToDouble(xmlRd.GetAttribute("LowLimit"));
			HighLimit = XmlConvert.ToDouble(xmlRd.GetAttribute("HighLimit"));
			WiresNbr = XmlConvert.ToInt32(xmlRd.GetAttribute("WiresNbr"));
			// resolution is the only attribute here with a fallback; files without it load as 2.
			if (xmlRd.GetAttribute("resolution") != null)
				resolution = XmlConvert.ToInt32(xmlRd.GetAttribute("resolution"));
			else
				resolution = 2;

			base.ReadElements(xmlRd);
		}

		// internal: writes data fields for rtd-sensors
		override internal void WriteValues(XmlTextWriter xmlWr)
		{
			// Own attributes are written before base.WriteValues because an XmlWriter can add
			// attributes to an element only before any child content. This also matches the order
			// used by ReadValues.
			xmlWr.WriteStartElement(GetType().Name.ToString());
			xmlWr.WriteAttributeString("Name" , Name );
			xmlWr.WriteAttributeString("R0" , XmlConvert.ToString(R0) );
			xmlWr.WriteAttributeString("A" , XmlConvert.ToString(A) );
			xmlWr.WriteAttributeString("B" , XmlConvert.ToString(B) );
			xmlWr.WriteAttributeString("C" , XmlConvert.ToString(C) );
			xmlWr.WriteAttributeString("LowLimit" , XmlConvert.ToString(LowLimit) );
			xmlWr.WriteAttributeString("HighLimit" , XmlConvert.ToString(HighLimit) );
			xmlWr.WriteAttributeString("WiresNbr" , XmlConvert.ToString(WiresNbr) );
			xmlWr.WriteAttributeString("resolution", XmlConvert.ToString(resolution));
			base.WriteValues(xmlWr);
			xmlWr.WriteEndElement();
		}
	}

	/// <summary>
	/// PH sensor type
	/// </summary>
	[Serializable]
	public class SensorPH : MeasSensor
	{
		///Default Constructor
		public SensorPH()
		{
		}

		///Constructor with argument
		public SensorPH(int snsrType) : base(snsrType)
		{
		}

		///Returns the output value
		public override double ElOutValue(double t)
		{
			return 0;
		}

		///Returns the Derivative
		public override double ElOut1Derive(double t)
		{
			return 0;
		}

		internal SensorPH(XmlTextReader xmlRd)
		{
			// Only the base attributes and child elements are stored for this type.
			ReadValues(xmlRd);
		}

		// internal: assigns data fields from xml-file, for ph-sensor
		protected override void ReadValues(XmlTextReader xmlRd)
		{
			base.ReadValues(xmlRd);
			base.ReadElements(xmlRd);
		}

		// internal: writes data fields for ph-sensors
		override internal void WriteValues(XmlTextWriter xmlWr)
		{
			// Writes only what MeasSensor writes, wrapped in an element named after the runtime
			// type.
			xmlWr.WriteStartElement(GetType().Name.ToString());
			base.WriteValues(xmlWr);
			xmlWr.WriteEndElement();
		}
	}
}
