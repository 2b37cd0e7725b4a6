/*
 * Wraps one data-bound form control together with its label and an optional parallel control, so
 * the UI editor can treat them as one item: hit-testing a point, reading and changing the caption
 * text, and toggling whether the field is hidden. The constructor picks the label, field, data and
 * translation roles from whichever interfaces the control implements, and each property falls back
 * to empty or false when its role is absent. Hidden state is held by the owning BxControlList, so
 * Hidden works only once the item has its list back-reference.
 */
using System.Drawing;
using System.Windows.Forms;
using AlmeTor;
using RenmeNia;
using TalbedexLang;
using JalriZo;

namespace QuariVo {
    class BxControl {
        public Control ParallelControl;
        public Control Control;
        internal BxControlList _list;
        public ICtrl Label;
        public IFieldClass Field;
        public IDtControl tControl;
        public ITranslatableControl Translator;

        /// <summary>
        /// Converts the control's bounds into the coordinates of the nearest enclosing Panel by
        /// adding each intermediate parent's offset; a control at (5,5) inside a group box at
        /// (10,20) that sits on a panel gives (15,25), size unchanged. With no Panel ancestor the
        /// offsets of every ancestor are added.
        /// </summary>
        public Rectangle GetPanelLocation(Control C) {
            Control P = C;
            Rectangle R = C.Bounds;
            while (P.Parent != null && !(P.Parent is Panel)) {
                R.X = R.X + P.Parent.Bounds.X;
                R.Y = R.Y + P.Parent.Bounds.Y;
                P = P.Parent;
            }
            return R;
        }

        /// <summary>
        /// Right and bottom edges are exclusive, so a rectangle at X=0 that is 10 wide contains X=0
        /// to 9.
        /// </summary>
        private bool Inside(int x, int y, Rectangle rect) {
            return (rect.Left <= x && rect.Top <= y && rect.Right > x && rect.Bottom > y);
        }

        /// <summary>
        /// Tests panel coordinates against the label first, then the parallel control, then the
        /// main control; a hit on any of them counts.
        /// </summary>
        public bool InsideLocation(int X, int Y) {
            if (Label != null) {
                Control labelC = Label.BxLabelField as Control;
                if (labelC != null) {
                    if (Inside(X, Y, GetPanelLocation(labelC))) {
                        return true;
                    }
                }
            }
            if (ParallelControl != null) {
                if (Inside(X, Y, GetPanelLocation(ParallelControl))) {
                    return true;
                }
            }
            return Inside(X, Y, GetPanelLocation(Control));
        }

        /// <summary>
        /// Builds a multi-line summary for the editor: the default text block only when one exists,
        /// then localized yes or no lines for hidable and hidden.
        /// </summary>
        public override string ToString() {
            string r = "";
            if (DefaultText != "") {
                r = r + LangMan.GetFormText("frm_user_ui_editor", "default_text", "Default text:", LangMan.ReturnTextTypes.Label);
                r = r + "\r\n  " + DefaultText + "\r\n\r\n";
            }
            string YesText = LangMan.GetFormText("frm_user_ui_editor", "yes", "Yes", LangMan.ReturnTextTypes.Label);
            string NoText = LangMan.GetFormText("frm_user_ui_editor", "no", "No", LangMan.ReturnTextTypes.Label);
            r = r + LangMan.GetFormText("frm_user_ui_editor", "hidable", "Hidable :", LangMan.ReturnTextTypes.Label);
            if (UserHidable) {
                r = r + YesText + "\r\n";
            }
            else {
                r = r + NoText + "\r\n";
            }
            r = r + LangMan.GetFormText("frm_user_ui_editor", "hidden", "Hidden :", LangMan.ReturnTextTypes.Label);
            if (Hidden) {
                r = r + YesText + "\r\n";
            }
            else {
                r = r + NoText + "\r\n";
            }
            return r;
        }

        public string ControlName {
            get { return Control.Name; }
        }

        public string FieldID {
            get {
                if (tControl == null) {
                    return "";
                }
                return tControl.BxFieldId;
            }
        }

        public string TableID {
            get {
                if (tControl == null) {
                    return "";
                }
                return tControl.BxTableId;
            }
        }

        public bool Important {
            get {
                if (Field == null) {
                    return false;
                }
                return Field.BxImportant;
            }
        }

        public bool Editable {
            get {
                if (tControl == null) {
                    return false;
                }
                return tControl.BxEditable;
            }
        }

        public bool UserHidable {
            get {
                if (Field == null) {
                    return false;
                }
                return Field.BxUserHidable;
            }
        }

        /// <summary>
        /// A field counts as hidden only if it is user-hidable and the list has it recorded under
        /// its table and field ids; without a list, data control or field it is never hidden.
        /// </summary>
        public bool Hidden {
            get {
                if (_list == null || tControl == null || Field == null) {
                    return false;
                }
                if (Field.BxUserHidable == false) {
                    return false;
                }
                return _list.IsHidden(tControl.BxTableId, tControl.BxFieldId);
            }
            set {
                if (_list == null || tControl == null || Field == null) {
                    return;
                }
                if (Field.BxUserHidable == false) {
                    return;
                }
                // Assigning the current value again does nothing, so colours and the list change
                // only on a real switch.
                if (value == Hidden) {
                    return;
                }
                _list.SetHidden(tControl.BxTableId, tControl.BxFieldId, value);
                // Hidden items are greyed out, control and parallel control light grey and label
                // dark grey; showing them again sets the system text colour, not any colour they
                // had before.
                if (value == true) {
                    Control.ForeColor = Color.LightGray;
                    if (Label != null && Label.BxLabelField != null) {
                        (Label.BxLabelField as Control).ForeColor = Color.DarkGray;
                    }
                    if (ParallelControl != null) {
                        ParallelControl.ForeColor = Color.LightGray;
                    }
                }
                else {
                    Control.ForeColor = SystemColors.ControlText;
                    if (Label != null && Label.BxLabelField != null) {
                        (Label.BxLabelField as Control).ForeColor = SystemColors.ControlText;
                    }
                    if (ParallelControl != null) {
                        ParallelControl.ForeColor = SystemColors.ControlText;
                    }
                }
            }
        }

        /// <summary>
        /// Goes through the label's translator, so this is caption text, not the data value;
        /// without a translator reads give empty and writes are ignored.
        /// </summary>
        public string CurrentText {
            get {
                if (Translator == null) {
                    return "";
                }
                return Translator.BxText;
            }
            set {
                if (Translator == null) {
                    return;
                }
                Translator.BxChangeText(value);
            }
        }

        /// <summary>
        /// The translator's untranslated text, used by the editor's default-text button and by the
        /// audit log entries.
        /// </summary>
        public string DefaultText {
            get {
                if (Translator == null) {
                    return "";
                }
                return Translator.BxGetOriginalText();
            }
        }


        /// <summary>
        /// Label and Translator come from the control only when it implements ICtrl; a parallel
        /// field is adopted only when it has no label of its own, otherwise it is not treated as
        /// part of this item.
        /// </summary>
        public BxControl(Control cont) {
            Control = cont;
            if (cont is ICtrl) {
                Label = cont as ICtrl;
                if (Label.BxLabelField is ITranslatableControl) {
                    Translator = Label.BxLabelField as ITranslatableControl;
                }
                if (((ICtrl)cont).BxParallelField != null && ((ICtrl)cont).BxParallelField.BxLabelField == null) {
                    ParallelControl = ((ICtrl)cont).BxParallelField as Control;
                }
            }
            if (cont is IFieldClass) {
                Field = cont as IFieldClass;
            }
            if (cont is IDtControl) {
                tControl = cont as IDtControl;
            }
        }
    }
}
