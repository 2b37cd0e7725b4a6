/*
 * Serves calibration list results whose summary figures were computed beforehand: the constructor
 * stores maximum displayed error, zero and span error, hysteresis, non-conformity, an
 * incompleteness flag and an additional error status, and the overrides return them instead of
 * deriving them from the points. A stored value with undefined resolution is rebuilt on each read,
 * with the error limits' resolution for the maximum displayed error and a resolution of 3 for the
 * other four, using the event's rounding mode.
 */
using System;

using ValtaRa;
using ValtaRa.Exceptions;

namespace ValtaRa
{
    [Serializable()]
    public class ResultPointsListPreDefCalcXmtr : ResultPointsListXmtr
    {
        private Value maxDispError;
        private Value zeroError;
        private Value spanError;
        private Value maxHysteresis;
        private Value maxNonConformity;
        private bool incompleteCalibration;
        private Constants.AdditionalErrorStatuses additionalErrorStatus;

        internal ResultPointsListPreDefCalcXmtr(EventResult eventResult,
            Value maxDispError, Value zeroError, Value spanError,
            Value maxHysteresis, Value maxNonConformity,
            bool incompleteCalibration,
            ValtaRa.Constants.AdditionalErrorStatuses additionalErrorStatus)
            : base(eventResult)
        {
            this.maxDispError = maxDispError;
            this.zeroError = zeroError;
            this.spanError = spanError;
            this.maxHysteresis = maxHysteresis;
            this.maxNonConformity = maxNonConformity;
            this.incompleteCalibration = incompleteCalibration;
            this.additionalErrorStatus = additionalErrorStatus;
        }

        public override Value MaxDispError
        {
            get
            {
                // The limits' resolution is read from eventResult.CalnProcedure.ErrLimits, which
                // must be set when the stored value has no resolution.
                if (maxDispError.UndefinedResolution)
                    return new Value((double)this.maxDispError, eventResult.CalnProcedure.ErrLimits.Resolution, eventResult.RoundAwayFromZero);
                return this.maxDispError;
            }
        }

        public override Value ZeroError
        {
            get
            {
                if (zeroError.UndefinedResolution)
                    return new Value((double)this.zeroError, 3, eventResult.RoundAwayFromZero);
                return this.zeroError;
            }
        }

        public override Value SpanError
        {
            get
            {
                if (spanError.UndefinedResolution)
                    return new Value((double)this.spanError, 3, eventResult.RoundAwayFromZero);
                return this.spanError;
            }
        }

        public override Value MaxHysteresis
        {
            get
            {
                if (maxHysteresis.UndefinedResolution)
                    return new Value((double)this.maxHysteresis, 3, eventResult.RoundAwayFromZero);
                return this.maxHysteresis;
            }
        }

        public override Value MaxNonConformity
        {
            get
            {
                if (maxNonConformity.UndefinedResolution)
                    return new Value((double)this.maxNonConformity, 3, eventResult.RoundAwayFromZero);
                return this.maxNonConformity;
            }
        }

        /// <summary>
        /// Both arguments are ignored; the flag from construction is returned.
        /// </summary>
        public override bool IncompleteCalibration(bool beforeSaving, ValtaRa.Constants.RepeatTypes repeatType)
        {
            return this.incompleteCalibration;
        }

        /// <summary>
        /// The parameter is ignored; the stored status is returned.
        /// </summary>
        public override ValtaRa.Constants.AdditionalErrorStatuses AdditionalErrorStatus(Constants.AdditionalErrorStatuses donotusethisparameter)
        {
            return this.additionalErrorStatus;
        } 
    }
}
