/*
 * Describes one stored result as a list entry: position and device IDs, function name, time, path,
 * keys, pass/fail status and per-repeat summaries. InstrumentVersion tells whether the instrument
 * record is current. One constructor takes the as-found and as-left counts directly and leaves the
 * repeat list empty and the status Undefined. Another derives both counts from the repeat
 * summaries it copies. GetFrendlyID and ToString turn the identifiers into display text.
 */
namespace DordaLixInterface {
    using System;
    using System.Collections.Generic;
    using System.Linq;

    public struct InstrumentVersion {
        public int Version;
        public bool IsOriginal;

        public InstrumentVersion (int version, bool isOriginal) {
            Version = version;
            IsOriginal = isOriginal;
        }

        /// <summary>
        /// Version 0 marks the current record; any other number is an older one.
        /// </summary>
        public bool IsCurrent () {
            return Version == 0;
        }

        /// <summary>
        /// An entry has history when it is not current or not the original. Version 0 with
        /// IsOriginal true has none; version 0 with IsOriginal false has history.
        /// </summary>
        public bool HasHistory () {
            return IsCurrent() == false || IsOriginal == false;
        }
    }

    public class ResultListItem {
        private InstrumentVersion _instrumentVersion;

        private string _positionID;
        private string _deviceID;
        private int _asFoundResultCount;
        private int _asLeftResultCount;
        private DateTime _time;
        private string _path;
        private byte[] _key;
        private byte[] _originalInstrumentKey;
        private List<RepeatListItem> _repeats;
        private PassedFailedStatuses _status;
        private string _functionName;

        public InstrumentVersion InstrumentVersion {
            get {
                return _instrumentVersion;
            }

            set {
                _instrumentVersion = value;
            }
        }

        public string PositionID {
            get {
                return _positionID;
            }
        }

        public string DeviceID {
            get {
                return _deviceID;
            }
        }

        /// <summary>
        /// True only for a positive count; zero or a negative count gives false.
        /// </summary>
        public bool AsFoundResultAvailable {
            get {
                return _asFoundResultCount > 0;
            }
        }

        public int AsFoundResultCount {
            get {
                return _asFoundResultCount;
            }
        }

        public bool AsLeftResultAvailable {
            get {
                return _asLeftResultCount > 0;
            }
        }

        public int AsLeftResultCount {
            get {
                return _asLeftResultCount;
            }
        }

        public DateTime Time {
            get {
                return _time;
            }
        }

        public string Path {
            get {
                return _path;
            }
        }

        public byte[] Key {
            get {
                return _key;
            }
            set {
                _key = value;
            }
        }

        public byte[] OriginalInstrumentKey {
            get {
                return _originalInstrumentKey;
            }
            set {
                _originalInstrumentKey = value;
            }
        }

        /// <summary>
        /// Exposes the internal list only as a sequence, so callers cannot add through this
        /// property's type.
        /// </summary>
        public IEnumerable<RepeatListItem> Repeats {
            get {
                return _repeats;
            }
        }

        public PassedFailedStatuses Status {
            get {
                return _status;
            }
        }

        public string FunctionName {
            get {
                return _functionName;
            }
        }

        public string PositionPath { get; set; }
        /// <summary>
        /// Uses '/' unless a caller sets another separator.
        /// </summary>
        public char PositionPathSeparator { get; set; } = '/';

        /// <summary>
        /// Delegates with an empty, non-null function name, so GetFrendlyID appends " / " followed
        /// by nothing for such entries.
        /// </summary>
        public ResultListItem (string positionId, string deviceId, int asFoundResultCount, int asLeftResultCount, DateTime time, string path, byte[] key, byte[] originalInstrumentKey) :
            this (positionId, deviceId, string.Empty, asFoundResultCount, asLeftResultCount, time, path, key, originalInstrumentKey) { }

        /// <summary>
        /// Takes the as-found and as-left counts as given; the repeat list starts empty and the
        /// status starts as Undefined.
        /// </summary>
        public ResultListItem (string positionId, string deviceId, string functionName, int asFoundResultCount, int asLeftResultCount, DateTime time, string path, byte[] key, byte[] originalInstrumentKey) {
            this._positionID = positionId;
            this._deviceID = deviceId;
            this._time = time;
            this._path = path;
            this._key = key;
            this._asFoundResultCount = asFoundResultCount;
            this._asLeftResultCount = asLeftResultCount;
            this._originalInstrumentKey = originalInstrumentKey;
            this._repeats = new List<RepeatListItem>();
            this._status = PassedFailedStatuses.Undefined;
            this._functionName = functionName;
        }

        /// <summary>
        /// Copies the summaries into a new list, so later changes to the passed sequence do not
        /// reach this entry. A null sequence throws ArgumentNullException from the list
        /// constructor.
        /// </summary>
        public ResultListItem (string positionId, string deviceId, string functionName, DateTime time, PassedFailedStatuses status, IEnumerable<RepeatListItem> repeats, string path, byte[] key, byte[] originalInstrumentKey) {
            this._positionID = positionId;
            this._deviceID = deviceId;
            this._time = time;
            this._path = path;
            this._key = key;
            this._originalInstrumentKey = originalInstrumentKey;
            this._status = status;
            this._repeats = new List<RepeatListItem>(repeats);
            this._functionName = functionName;
            // An AsBoth repeat counts toward both totals, so phases AsFound, AsLeft and AsBoth
            // give two as-found and two as-left results. Phases such as Ascending count toward
            // neither.
            this._asFoundResultCount = this._repeats.Count((RepeatListItem r) => r.Phase == Repeat.Phases.AsBoth || r.Phase == Repeat.Phases.AsFound);
            this._asLeftResultCount = this._repeats.Count((RepeatListItem r) => r.Phase == Repeat.Phases.AsBoth || r.Phase == Repeat.Phases.AsLeft);
        }

        /// <summary>
        /// Joins position and device with " / ", uses whichever is non-null when only one is, or
        /// starts empty when both are null. A non-null function name is then appended after " / ".
        /// For example, position "P1", device null and function "F" give "P1 / F".
        /// </summary>
        public string GetFrendlyID () {
            string idLabel;
            if (this.PositionID != null) {
                idLabel = this.PositionID;
                if (this.DeviceID != null) {
                    idLabel += " / ";
                    idLabel += this.DeviceID;
                }
            } else if (this.DeviceID != null) {
                idLabel = this.DeviceID;
            } else {
                idLabel = "";
            }
            if (this.FunctionName != null) {
                idLabel += " / " + this.FunctionName;
            }
            return idLabel;
        }

        public override string ToString () {
            // BitConverter shows each key as hyphen-separated hex byte pairs and throws
            // ArgumentNullException if either key is null.
            return this._positionID + " : " + this._deviceID + " : " + this.AsFoundResultAvailable.ToString() + " : " + this.AsLeftResultAvailable.ToString() + " : " + BitConverter.ToString(this._key) + " : " + this._path + " : " + BitConverter.ToString(this._originalInstrumentKey);
        }
    }
}
