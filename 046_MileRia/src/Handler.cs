/*
 * Holds the shared state of the manual entry form: the form, an unsaved-changes flag, the repeat
 * bar and environment conditions view it creates, and the current calibration repeat result.
 * Setting CurrentCalnResult to a different value raises BeforeCalnRepeatResultChangedEvent, stores
 * the value, then raises AfterCalnRepeatResultChangedEvent. Listeners therefore see the old result
 * during the first event and the new one during the second. Clear drops every reference and every
 * event subscriber.
 */
using System;

using ValtaRa;

/// <summary>
/// Summary description for Handler.
/// </summary>

namespace MileRia
{
    public class Handler
    {
        private frmManEntry _frmManEntry;
        private bool dataChangedButNotSaved;


        private EnvConditionsView envConditionsView;
        private RepeatBar repeatBar;
        private CalnRepeatResult currentCalnResult;

        public event EventHandler BeforeCalnRepeatResultChangedEvent;
        public event EventHandler AfterCalnRepeatResultChangedEvent;

        #region Constructor and Destructor

        /// <summary>
        /// RepeatBar is constructed with a reference back to this handler.
        /// </summary>
        public Handler()
        {
            // Create views:
            this.repeatBar = new RepeatBar(this);

            this.envConditionsView = new EnvConditionsView();
        }

        /// <summary>
        /// After Clear, EnvConditionsView, RepeatBar and CurrentCalnResult are null and both events
        /// have no subscribers, so they must be set again before reuse.
        /// </summary>
        public void Clear(frmManEntry _frmManEntry)
        {
            this._frmManEntry = null;
            dataChangedButNotSaved = false;
            envConditionsView = null;
            repeatBar = null;
            currentCalnResult = null;

            BeforeCalnRepeatResultChangedEvent = null;
            AfterCalnRepeatResultChangedEvent = null;
        }

        #endregion Constructor and Destructor

        #region Properties

        public frmManEntry frmManEntry
        {
            get { return _frmManEntry; }
            set { _frmManEntry = value; }
        }
        public bool DataChangedButNotSaved
        {
            get { return dataChangedButNotSaved; }
            set { dataChangedButNotSaved = value; }
        }

        public EnvConditionsView EnvConditionsView
        {
            get { return envConditionsView; }
            set { envConditionsView = value; }
        }
        public RepeatBar RepeatBar
        {
            get { return repeatBar; }
            set { repeatBar = value; }
        }
        public CalnRepeatResult CurrentCalnResult
        {
            get { return currentCalnResult; }
            set
            {
                // Compared with !=, so assigning the same result raises neither event.
                bool changed = currentCalnResult != value;

                if (changed && BeforeCalnRepeatResultChangedEvent != null)
                {
                    // Both events carry a null sender and empty arguments, so handlers can learn
                    // the result only from this handler's property.
                    BeforeCalnRepeatResultChangedEvent(null, EventArgs.Empty);
                }

                currentCalnResult = value;

                if (changed && AfterCalnRepeatResultChangedEvent != null)
                {
                    AfterCalnRepeatResultChangedEvent(null, EventArgs.Empty);
                }
            }
        }

        #endregion Properties

        /// <summary>
        /// Refreshes the tree view of the form passed in, not of the stored frmManEntry.
        /// </summary>
        public void ResultChanged(frmManEntry _frmManEntry)
        {
            // The current result has been updated externally, rebuild the tree view.
            _frmManEntry.UpdateTreeView();
        }
    }
}
