/*
 * Ties an instrument and its key to the repeats recorded for it; the repeat list starts empty.
 */
namespace DordaLixInterface {
    using System;
    using System.Collections.Generic;

    public class Result {
        public Instrument Instrument;
        public byte[] InstrumentKey; // 16 bytes
        public List<Repeat> Repeats;

        public Result () {
            Repeats = new List<Repeat>();
        }

        /// <summary>
        /// Builds one line per part: a header, the instrument if set, then one line per repeat
        /// giving its point count.
        /// </summary>
        public override string ToString () {
            string retval = "Result " + Environment.NewLine;
            if (Instrument != null) {
                retval += Instrument.ToString() + Environment.NewLine;
            }

            foreach (Repeat r in Repeats) {
                retval += r.ToString() + Environment.NewLine;
            }
            return retval;
        }
    }
}
