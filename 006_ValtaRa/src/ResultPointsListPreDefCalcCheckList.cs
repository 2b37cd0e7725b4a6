using System;
using ValtaRa.Constants;

namespace ValtaRa
{
	#region ResultPoints

	/// <summary>
	/// Pre calculated results points list
	/// This is used to load results fields which are already calculated when instantiating from XML
	/// </summary>
	[Serializable]
	public class ResultPointsListPreDefCalcCheckList : ResultCheckList
	{
		private CheckStatus status;
        private bool incompleteCalibration;

		internal ResultPointsListPreDefCalcCheckList(EventResult eventResult, CheckStatus status, bool incompleteCalibration) :
            base(eventResult)
		{
			this.status = status;
            this.incompleteCalibration = incompleteCalibration;
		}

		#region Results public members

		/// <summary>
		/// Returns the status loaded from XML; the setter inherited from the base still writes a
		/// separate field and does not change this value.
		/// </summary>
		public override CheckStatus Status { get { return status; } }

        /// <summary>
        /// Both arguments are ignored; the stored flag replaces the count comparison made in the
        /// base class.
        /// </summary>
        public override bool IncompleteCalibration(bool beforeSaving, RepeatTypes repeatType)
        {
            return this.incompleteCalibration;
        }

		#endregion
	}

	#endregion
}
