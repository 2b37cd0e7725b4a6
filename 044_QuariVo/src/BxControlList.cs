/*
 * Holds the BxControl items of a form being edited and the hidden-field state they consult. Assign
 * fills the list from a control tree and loads each table's hidden fields; IsHidden and SetHidden
 * are what BxControl.Hidden calls through its back-reference, and SetHiddenFields writes the
 * changes out.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using RenmeNia;

namespace QuariVo {
    class BxControlList {
        private ArrayList list;
        private HiddenFieldServises HiddenFields;

        /// <summary>
        /// Sets the back-reference before storing, since the item's Hidden property needs it.
        /// </summary>
        public int Add(BxControl bx) {
            bx._list = this;
            return list.Add(bx);
        }

        public void Clear() {
            list.Clear();
        }

        public bool Contains(BxControl bx) {
            return list.Contains(bx);
        }

        public int IndexOf(BxControl bx) {
            return list.IndexOf(bx);
        }

        public void Remove(BxControl bx) {
            list.Remove(bx);
        }

        /// <summary>
        /// Removes the first item wrapping the given control; returns false for null or no match so
        /// the caller knows whether indexes shifted.
        /// </summary>
        private bool Remove(Control c) {
            if (c == null) {
                return false;
            }
            for (int i = 0; i < list.Count; i++) {
                if (this[i].Control == c) {
                    list.RemoveAt(i);
                    return true;
                }
            }
            return false;
        }

        public void RemoveAt(int index) {
            list.RemoveAt(index);
        }

        public BxControl this[int index] {
            get { return (BxControl)list[index]; }
            set {
                value._list = this;
                list[index] = value;
            }
        }

        public int Count {
            get { return list.Count; }
        }

        /// <summary>
        /// Walks every nested control depth first. Children of an invisible control are still
        /// visited, because the enumerator descends as soon as the parent is read, before the
        /// Visible check.
        /// </summary>
        public void Assign(Control.ControlCollection coll, EditStates state) {
            Clear();
            ControlEnumerator E = new ControlEnumerator(coll);
            foreach (Control A in E) {
                if (A.Visible == false) {
                    continue;
                }
                // Buttons found in the tree are disabled and DtViewBase pop-up menus turned off on
                // the live form.
                if (A is Button) {
                    A.Enabled = false;
                }
                if (A is JalriZo.DtViewBase) {
                    ((JalriZo.DtViewBase)A).DisablePopUpMenu = true;
                }
                if (A is IDtControl) {
                    BxControl bx = new BxControl(A);
                    bx._list = this;
                    list.Add(bx);
                    if (bx.tControl != null) {
                        // Loads the table's hidden fields before Hidden is read just below, so
                        // fields already hidden show greyed out.
                        HiddenFields.AddTable(bx.tControl.BxTableId, state);

                        if (bx.Hidden) {
                            bx.Control.ForeColor = Color.LightGray;
                            if (bx.Label != null && bx.Label.BxLabelField != null) {
                                (bx.Label.BxLabelField as Control).ForeColor = Color.DarkGray;
                            }
                            if (bx.ParallelControl != null) {
                                bx.ParallelControl.ForeColor = Color.LightGray;
                            }
                        }
                    }
                }
            }
            // Drops items whose control is another item's label or parallel control, so each
            // appears only inside its owner. After a removal, t-- makes the loop look at index t
            // again: if the removed item lay earlier, that index now holds the next item; if
            // later, the same item is rechecked, which is how its parallel control is removed once
            // its label is gone.
            for (int t = 0; t < list.Count; t++) {
                if (this[t].Label != null) {
                    if (Remove(this[t].Label.BxLabelField as Control)) {
                        t--;
                    }
                    else {
                        if (this[t].ParallelControl != null) {
                            if (Remove(this[t].ParallelControl)) {
                                t--;
                            }
                        }
                    }
                }

            }
        }

        public void SetHiddenFields(ArrayList UIViewList) {
            HiddenFields.SetFields(UIViewList);
        }

        /// <summary>
        /// Tables never loaded count as not hidden.
        /// </summary>
        public bool IsHidden(string table, string field) {
            HiddenFieldServises.FieldTable t = HiddenFields.IsTable(table);
            if (t == null) {
                return false;
            }
            return t.StringExist(field);
        }

        public void SetHidden(string table, string field, bool hidden) {
            if (hidden) {
                HiddenFields.SetFieldInvisible(table, field);
            }
            else {
                HiddenFields.SetFieldVisible(table, field);
            }
        }

        public BxControlList() {
            list = new ArrayList();
            HiddenFields = new HiddenFieldServises();
        }
    }
}
