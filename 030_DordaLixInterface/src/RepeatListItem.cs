/*
 * Summarises one repeat as status, phase and time, all set once by the constructor and read-only
 * afterwards.
 */
namespace DordaLixInterface {
    using System;

    public sealed class RepeatListItem {
        public PassedFailedStatuses Status { get; }
        public Repeat.Phases Phase { get; }
        public DateTime Time { get; }
        public RepeatListItem (PassedFailedStatuses status, Repeat.Phases phase, DateTime time) {
            this.Status = status;
            this.Phase = phase;
            this.Time = time;
        }
    }
}
