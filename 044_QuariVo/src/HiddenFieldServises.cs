/*
 * Caches, per table, the names of the fields the user has hidden, loading each table's list from
 * the session's hidden-field service on demand and writing them all back in one transaction.
 * Callers load tables with AddTable, change entries with SetFieldInvisible and SetFieldVisible,
 * and then call SetFields; until then changes live only in memory. When the audit trail is
 * enabled, SetFields compares the service's full list before and after saving and logs each field
 * whose state changed.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using QualeRia;
using RenmeNia;
using RalvaRa;
using ValleRo;
using BrideLia;
using TalbedexLang;

namespace QuariVo {
    class HiddenFieldServises {
        /// <summary>
        /// One table's hidden field names; membership is by exact string comparison, and entries
        /// added through Add are never duplicated.
        /// </summary>
        public class FieldTable {
            public string Table;
            public ArrayList Fields;

            public bool StringExist(string field) {
                for (int i = 0; i < Fields.Count; i++) {
                    if ((string)Fields[i] == field) {
                        return true;
                    }
                }
                return false;
            }

            public void Add(string field) {
                for (int i = 0; i < Fields.Count; i++) {
                    if ((string)Fields[i] == field) {
                        return;
                    }
                }
                Fields.Add(field);
            }

            /// <summary>
            /// Removes only the first match; a field not in the list is ignored.
            /// </summary>
            public void Remove(string field) {
                for (int i = 0; i < Fields.Count; i++) {
                    if ((string)Fields[i] == field) {
                        Fields.RemoveAt(i);
                        return;
                    }
                }
            }

            /// <summary>
            /// A null list from the service becomes an empty one so lookups never see null.
            /// </summary>
            public FieldTable(string table, ArrayList list) {
                Table = table;
                Fields = list;
                if (Fields == null) {
                    Fields = new ArrayList();
                }
            }
        }

        private ArrayList list;
        IHiddenFieldServices HiddenField;

        public FieldTable IsTable(string table) {
            for (int i = 0; i < list.Count; i++) {
                if (((FieldTable)list[i]).Table == table) {
                    return (FieldTable)list[i];
                }
            }
            return null;
        }

        /// <summary>
        /// In EDIT state an already cached table is returned as is, keeping unsaved changes; any
        /// other state drops the cached copy and reloads it. If the service call fails the table is
        /// cached as empty, and null is returned only when building the entry itself throws.
        /// </summary>
        public FieldTable AddTable(string table, EditStates state) {
            FieldTable T = IsTable(table);
            if (T != null) {
                if (state == EditStates.EDIT) {
                    return T;
                }
                list.Remove(T);
            }
            try {
                ArrayList A;
                try {
                    A = HiddenField.GetHiddenFieldsListForTable(table);
                }
                catch {
                    //user has not access to field-hide functions
                    A = new ArrayList();
                }
               
                T = new FieldTable(table, A);
                list.Add(T);
                return T;
            }
            catch {
            }
            return null;
        }

        /// <summary>
        /// An uncached table is loaded first, so the new name is added to the stored list rather
        /// than replacing it.
        /// </summary>
        public void SetFieldInvisible(string table, string field) {
            FieldTable T = IsTable(table);
            if (T == null) {
                T = AddTable(table, EditStates.EDIT);
            }
            if (T == null) {
                return;
            }
            try {
                T.Add(field);
            }
            catch (Exception err) {
                ErrorForm.Show(err);
            }
        }

        /// <summary>
        /// Order matters: the before snapshot is taken inside the transaction before any table is
        /// written, and the after snapshot once all are written. Both are taken only when the audit
        /// trail is enabled; otherwise both stay empty and no comparison runs.
        /// </summary>
        public void SetFields(ArrayList UIViewList) {
            try {
                ((BrideLia.Session)Talbedex.Session).BeginTransaction(Session.Islationlevel.ReadCommitted);
                ArrayList DB = new ArrayList();
                if (((BrideLia.Session)Talbedex.Session).AppSettings.AuditTrail.Enabled) {
                    DB = HiddenField.GetHiddenFieldsList();
                }
                for (int i = 0; i < list.Count; i++) {
                    HiddenField.SetHiddenFieldsListForTable(((FieldTable)list[i]).Table, ((FieldTable)list[i]).Fields);
                }
                ArrayList CL = new ArrayList();
                if (((BrideLia.Session)Talbedex.Session).AppSettings.AuditTrail.Enabled) {
                    CL = HiddenField.GetHiddenFieldsList();
                    // First pass: names present before but gone after were hidden and are now
                    // visible; the second pass swaps the lists to find fields newly hidden.
                    ScanForChangedFields(UIViewList, DB, CL, LangMan.GetuniversalText("UI_Hidden", "Hidden"), LangMan.GetuniversalText("UI_Visible", "Visible"));
                    ScanForChangedFields(UIViewList, CL, DB, LangMan.GetuniversalText("UI_Visible", "Visible"), LangMan.GetuniversalText("UI_Hidden", "Hidden"));
                }
                ((BrideLia.Session)Talbedex.Session).CommitTransaction();
            }
            catch (Exception err) {
                // On any failure a pending transaction is rolled back so no table is left
                // half-saved, and the error is shown instead of thrown.
                if (((BrideLia.Session)Talbedex.Session).IsTransactionPending()) {
                    ((BrideLia.Session)Talbedex.Session).RollbackTransaction();
                }
                ErrorForm.Show(err);
            }
        }

        /// <summary>
        /// Logs each entry of compareFrom that is absent from compareTo. Entries are read as
        /// table.field, so Orders.Date gives table Orders and field Date. The first view with a
        /// direct child control bound to that table and field supplies the log text, the view's
        /// ToString plus the field's default text; nested controls are not searched, and a field
        /// with no matching control is not logged.
        /// </summary>
        private void ScanForChangedFields(ArrayList UIViewList, ArrayList compareFrom, ArrayList compareTo, string statusBefore, string statusAfter) {
            if (compareFrom.Count > 0) {
                bool fieldFound;
                foreach (object B in compareFrom) {
                    fieldFound = false;
                    if (compareTo.Count > 0) {
                        foreach (object A in compareTo) {
                            if (B.Equals(A)) {
                                fieldFound = true;
                                break;
                            }
                        }
                    }
                    if (fieldFound == false) {
                        string defaultText = "";
                        foreach (DtViewBase D in UIViewList) {
                            defaultText = "";
                            foreach (Control C in D.Controls) {
                                if (C is IDtControl) {
                                    BxControl bx = new BxControl(C);
                                    string table = ((string)B).Split('.')[0];
                                    string field = ((string)B).Split('.')[1];
                                    if (bx.TableID == table && bx.FieldID == field) {
                                        defaultText = D.ToString() + ": " + bx.DefaultText;
                                        break;
                                    }
                                }
                            }
                            if (defaultText.Length > 0) {
                                break;
                            }
                        }
                        if (defaultText.Length > 0) {
                            Talbedex.Session.AddNewRecordToLog(LangMan.GetuniversalText("UI_Field", "User Interface Field"), defaultText, "", LangMan.GetuniversalText("MODIFIED", "Modified"), "", "", "", statusBefore, statusAfter);
                        }
                    }
                }
            }
        }

        public void SetFieldVisible(string table, string field) {
            FieldTable T = IsTable(table);
            if (T == null) {
                T = AddTable(table, EditStates.EDIT);
            }
            if (T == null) {
                return;
            }
            try {
                T.Remove(field);
            }
            catch (Exception err) {
                ErrorForm.Show(err);
            }
        }

        /// <summary>
        /// The service comes from the current session and is fetched once per instance.
        /// </summary>
        public HiddenFieldServises() {
            list = new ArrayList();
            HiddenField = ((BrideLia.Session)Talbedex.Session).GetHiddenFieldServices();
        }
    }
}
