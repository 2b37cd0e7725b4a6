using System;

namespace ValtaRa.Constants
{
	[Serializable]public class UniversalConstants
	{
		public const char PlantPathSeparator = '.';
	}

	[Serializable]public class DbValue
	{
		/// <summary>
		/// This is a static field, not a const, so any code can reassign it;
		/// KeyConst.CODE_NOT_EXISTS holds the same value as a true constant.
		/// </summary>
		public static int NOT_EXISTS = Int32.MinValue;
	}

	[Serializable]public class KeyConst
	{
		public const int CODE_NOT_EXISTS = Int32.MinValue;
	}

	[Serializable]public class MaxDbStringFieldLength
	{
		// ORACLE values are Byte, SQL Server values are Char Limits
		public const int ORACLE_NOTE_BYTE_LIMIT = 4000;
		public const int SQL_SERVER_NOTE_CHAR_LIMIT = 4000;
	}

	/// <summary>
	/// In each class, LIMITn applies from RANGEn up to the next RANGE; for example an OIML class
	/// III load of 800 falls between RANGE2 500 and RANGE3 2000 and gets LIMIT2 1.0.
	/// </summary>
	[Serializable]
	public class AccuracyClassErrorLimits
	{
		/// <summary>
		/// Values of error limits according to Table 7. of OIML R51-1
		/// </summary>
		public class OIML_CLASS_I
		{
			public const double UNDEFINED = 0;
			public const double LIMIT1 = 0.5;
			public const double LIMIT2 = 1.0;
			public const double LIMIT3 = 1.5;

			public const double RANGE1 = 0.0;
			public const double RANGE2 = 50000.0;
			public const double RANGE3 = 200000.0;
		}

		/// <summary>
		/// Values of error limits according to Table 7. of OIML R51-1
		/// </summary>
		public class OIML_CLASS_II
		{
			public const double UNDEFINED = 0;
			public const double LIMIT1 = 0.5;
			public const double LIMIT2 = 1.0;
			public const double LIMIT3 = 1.5;

			public const double RANGE1 = 0.0;
			public const double RANGE2 = 5000.0;
			public const double RANGE3 = 20000.0;
		}

		/// <summary>
		/// Values of error limits according to Table 7. of OIML R51-1
		/// </summary>
		public class OIML_CLASS_III
		{
			public const double UNDEFINED = 0;
			public const double LIMIT1 = 0.5;
			public const double LIMIT2 = 1.0;
			public const double LIMIT3 = 1.5;

			public const double RANGE1 = 0.0;
			public const double RANGE2 = 500.0;
			public const double RANGE3 = 2000.0;
		}

		/// <summary>
		/// Values of error limits according to Table 7. of OIML R51-1
		/// </summary>
		public class OIML_CLASS_IV
		{
			public const double UNDEFINED = 0;
			public const double LIMIT1 = 0.5;
			public const double LIMIT2 = 1.0;
			public const double LIMIT3 = 1.5;

			public const double RANGE1 = 0.0;
			public const double RANGE2 = 50.0;
			public const double RANGE3 = 200.0;
		}

		/// <summary>
		/// Values of error limits according to Table 3. of NCWM Publication 14, 2019 #17.7.2
		/// </summary>
		public class HB44_CLASS_I
		{
			/// <summary>
			/// Handbook 44 limits are double the OIML ones across the same bands.
			/// </summary>
			public const double UNDEFINED = 0;
			public const double LIMIT1 = 1.0;
			public const double LIMIT2 = 2.0;
			public const double LIMIT3 = 3.0;

			public const double RANGE1 = 0.0;
			public const double RANGE2 = 50000.0;
			public const double RANGE3 = 200000.0;
		}

		/// <summary>
		/// Values of error limits according to Table 3. of NCWM Publication 14, 2019 #17.7.3
		/// </summary>
		public class HB44_CLASS_II
		{
			public const double UNDEFINED = 0;
			public const double LIMIT1 = 1.0;
			public const double LIMIT2 = 2.0;
			public const double LIMIT3 = 3.0;

			public const double RANGE1 = 0.0;
			public const double RANGE2 = 5000.0;
			public const double RANGE3 = 20000.0;
		}

		/// <summary>
		/// Values of error limits according to Table 3. of NCWM Publication 14, 2019 #17.7.3
		/// </summary>
		public class HB44_CLASS_IIIL
		{
			/// <summary>
			/// Class IIIL has five bands, so lookups written for three or four limits miss LIMIT5.
			/// </summary>
			public const double UNDEFINED = 0;
			public const double LIMIT1 = 1.0;
			public const double LIMIT2 = 2.0;
			public const double LIMIT3 = 3.0;
			public const double LIMIT4 = 4.0;      // not specified in R51-1
			public const double LIMIT5 = 5.0;

			public const double RANGE1 = 0.0;
			public const double RANGE2 = 500.0;
			public const double RANGE3 = 1000.0;
			public const double RANGE4 = 1500.0;   // not specified in R51-1
			public const double RANGE5 = 2000.0;
		}

		/// <summary>
		/// Values of error limits according to Table 3. of NCWM Publication 14, 2019 #17.7.3
		/// </summary>
		public class HB44_CLASS_III
		{
			public const double UNDEFINED = 0;
			public const double LIMIT1 = 1.0;
			public const double LIMIT2 = 2.0;
			public const double LIMIT3 = 3.0;
			/// <summary>
			/// The step from 3.0 to 5.0 skips 4.0, unlike class IIIL.
			/// </summary>
			public const double LIMIT4 = 5.0;

			public const double RANGE1 = 0.0;
			public const double RANGE2 = 500.0;
			public const double RANGE3 = 2000.0;
			public const double RANGE4 = 4000.0;
		}

		/// <summary>
		/// Values of error limits according to Table 3. of NCWM Publication 14, 2019 #17.7.4
		/// </summary>
		public class HB44_CLASS_IV
		{
			public const double UNDEFINED = 0;
			public const double LIMIT1 = 1.0;
			public const double LIMIT2 = 2.0;
			public const double LIMIT3 = 3.0;
			public const double LIMIT4 = 5.0;

			public const double RANGE1 = 0.0;
			public const double RANGE2 = 50.0;
			public const double RANGE3 = 200.0;
			public const double RANGE4 = 400.0;
		}
	}
}
