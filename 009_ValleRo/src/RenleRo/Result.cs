using System;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// Class implementing "calibration result" node: one calibration event, or one repeat of it.
	/// </summary>
	[Serializable()]
	public class Result : Base, IFace, ITip
	{
		private int repeatCode;
		private int eventCode;
		private int asFound;
		private int repeatNr;
		private int testPoints;
		private bool isAverage;
		private bool isValid = true;
		private string sTip;
		private string sNamePrefix;
		private bool bShowLongName;
		private ResultLockedStatus lockedStatus = ResultLockedStatus.DRAFT;

		/// <summary>
		/// A result of an event, with no repeat data.
		/// </summary>
		public Result(string sText, int repeatCode, int eventCode)
			: this(sText, repeatCode, eventCode, 0, 0, 0, false)
		{ }

		/// <summary>
		/// A result of an event that has no repeat yet.
		/// </summary>
		public Result(string sText, int eventCode)
			: this(sText, 0, eventCode)
		{ }

		/// <param name="asFound">1 for an as-found repeat, 0 for as-left</param>
		/// <param name="repeatNr">number of the repeat</param>
		/// <param name="pointCount">number of test points of the repeat</param>
		/// <param name="isAverage">true when the object stands for the average of repeats</param>
		public Result(string sText, int repeatCode, int eventCode, int asFound, int repeatNr, int pointCount, bool isAverage)
			: base(sText)
		{
			this.repeatCode = repeatCode;
			this.eventCode = eventCode;
			this.asFound = asFound;
			this.repeatNr = repeatNr;
			this.testPoints = pointCount;
			this.isAverage = isAverage;
			visibleType = ImageIndexes.RESULT;
		}

		public int RepeatCode
		{
			get { return repeatCode; }
			set { repeatCode = value; }
		}

		public int EventCode
		{
			get { return eventCode; }
			set { eventCode = value; }
		}

		public int AsFound
		{
			get { return asFound; }
			set { asFound = value; }
		}

		public int RepeatNr
		{
			get { return repeatNr; }
			set { repeatNr = value; }
		}

		/// <summary>
		/// Number of test points of the repeat.
		/// </summary>
		public int TestPoints
		{
			get { return testPoints; }
			set { testPoints = value; }
		}

		public bool IsAverage
		{
			get { return isAverage; }
			set { isAverage = value; }
		}

		public bool IsValid
		{
			get { return isValid; }
			set { isValid = value; }
		}

		public ResultLockedStatus ResultLockedStatus
		{
			get { return lockedStatus; }
			set { lockedStatus = value; }
		}

		/// <summary>
		/// The ID of the position or device the result belongs to.
		/// </summary>
		public string NamePrefix
		{
			get { return sNamePrefix; }
			set { sNamePrefix = value; }
		}

		/// <summary>
		/// When true, ToString gives "NamePrefix/text".
		/// </summary>
		public bool ShowLongName
		{
			get { return bShowLongName; }
			set { bShowLongName = value; }
		}

		public ImageIndexes ImageIndex
		{
			get { return visibleType; }
		}

		public string Tip
		{
			get { return sTip; }
			set { sTip = value; }
		}

		public override string ToString()
		{
			if (bShowLongName && !string.IsNullOrEmpty(sNamePrefix))
				return sNamePrefix + "/" + sText;
			return sText;
		}

		public override bool Equals(object obj)
		{
			// Results match on event, repeat and the average flag.
			Result other = obj as Result;
			if (other == null)
				return false;
			return other.eventCode == eventCode && other.repeatCode == repeatCode && other.isAverage == isAverage && other.asFound == asFound;
		}

		public override int GetHashCode()
		{
			return eventCode ^ (repeatCode << 8);
		}
	}
}
