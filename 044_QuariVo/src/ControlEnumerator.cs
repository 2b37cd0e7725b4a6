/*
 * Enumerates a control collection and all nested children depth first, each parent before its
 * children. It is its own enumerator, so one instance serves one pass. A child enumerator is
 * created only when Current is read on a control with children, so calling MoveNext without
 * reading Current skips those children.
 */
using System.Collections;
using System.Windows.Forms;

namespace QuariVo {
    class ControlEnumerator : IEnumerator, IEnumerable {
        private int nIndex;
        private Control.ControlCollection collection;
        private ControlEnumerator sub_enumerator;

        public ControlEnumerator(Control.ControlCollection coll) {
            collection = coll;
            sub_enumerator = null;
            this.nIndex = -1;
        }

        public IEnumerator GetEnumerator() {
            return (IEnumerator)this;
        }

        public void Reset() {
            sub_enumerator = null;
            this.nIndex = -1;
        }

        public bool MoveNext() {
            if (sub_enumerator != null) {
                if (sub_enumerator.MoveNext()) {
                    return true;
                }
                sub_enumerator = null;
            }
            // Pre-increment moves from -1 to 0 on the first call; enumeration ends when the index
            // reaches Count.
            return ++this.nIndex < collection.Count;
        }

        private bool HasSubControls(Control cont) {
            return (cont.Controls != null && cont.Controls.Count > 0);
        }

        public Control Current {
            get {
                if (sub_enumerator != null) {
                    return sub_enumerator.Current;
                }
                if (HasSubControls(collection[nIndex])) {
                    sub_enumerator = new ControlEnumerator(collection[nIndex].Controls);
                }
                return collection[nIndex];
            }
        }

        object IEnumerator.Current {
            get {
                return this.Current;
            }
        }
       


    }
}
