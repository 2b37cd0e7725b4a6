using System;
using System.Xml;
using ValleRo;

namespace TalbedexLang
{
    /// <summary>
    /// The user interface texts of the client. The texts come as XML from the IUITextSource handed in
    /// at login: the CLIENT_SIDE element of the language file, with the groups UNIVERSAL, DIALOGS,
    /// FORMS (form, then key), MENU, TOOLTIPS and BUTTONS, each key an element whose "text" attribute
    /// holds the text. Without a source, or for a key the XML lacks, the default text given at the
    /// call is returned. %1, %2 ... in the text are replaced by the arguments.
    /// </summary>
    public static class LangMan
    {
        /// <summary>
        /// How the caller uses the text. Normal and FormatForMenu return the text as stored, with its
        /// &amp; hot key marker; WithoutAmpersand drops the marker. The other names are the ones the
        /// callers use for the same three.
        /// </summary>
        public enum ReturnTextTypes
        {
            Normal = 0,
            FormatForMenu = 1,
            WithoutAmpersand = 2,

            NoPrefix = WithoutAmpersand,
            ctNoShortcuts = WithoutAmpersand,
            TextOnly = WithoutAmpersand,

            MenuText = FormatForMenu,
            TitlePlusHotKeyText = FormatForMenu,
            Menu = FormatForMenu,

            NormalText = Normal,
            COMPLETE = Normal,
            DefaultText = Normal,
            DEF = Normal,
            Text = Normal,
            LongText = Normal,
            AbbreviatedText = Normal,
            Label = Normal,
            Caption = Normal,
            titles = Normal,
            FORM_TITLE = Normal,
            Form_Header = Normal,
            ForTitlebar = Normal,
            TabHeader = Normal,
            ForObjectView = Normal,
            ufmButtonCaption_or_ufmSystemCaption = Normal,
            ToolTip = Normal,
            Description = Normal,
            Universal = Normal,
            Neutral = Normal,
            Hidden = Normal,
            DB = Normal,
            TextMessageLang = Normal,
            TypeBackgroundLanguage = Normal,
        }

        private const string TEXTID = "text";
        private const string UNIVERSALID = "UNIVERSAL";
        private const string DIALOGSID = "DIALOGS";
        private const string FORMSID = "FORMS";
        private const string MENUID = "MENU";
        private const string TOOLTIPSID = "TOOLTIPS";
        private const string BUTTONSID = "BUTTONS";

        private static IUITextSource _source;
        private static readonly XmlDocument _xmlDoc = new XmlDocument();
        private static string _editStartXml;

        /// <summary>
        /// The texts as loaded from the source (document element CLIENT_SIDE); empty without a source.
        /// </summary>
        public static XmlDocument xmlDoc
        {
            get { return _xmlDoc; }
        }

        /// <summary>
        /// Loads the texts from the source. With null the texts are dropped, and every call answers
        /// with its default text.
        /// </summary>
        public static void SetUITextSource(IUITextSource source)
        {
            string xml = source == null ? null : source.xmlGetUITexts();
            _source = source;
            _editStartXml = null;
            _xmlDoc.RemoveAll();
            if (!string.IsNullOrEmpty(xml))
                _xmlDoc.LoadXml(xml);
        }

        public static string GetuniversalText(string sKey)
        {
            return GetuniversalText(sKey, "");
        }

        public static string GetuniversalText(string sKey, string sDefault)
        {
            return GetText(sDefault, UNIVERSALID, sKey);
        }

        public static string GetuniversalText(string sKey, string sDefault, ReturnTextTypes type)
        {
            return Shape(GetuniversalText(sKey, sDefault), type);
        }

        public static string GetDialogText(string sKey, string sDefault, params object[] args)
        {
            return PutArguments(GetText(sDefault, DIALOGSID, sKey), args);
        }

        /// <summary>
        /// The text of the form itself (its caption), held on the form's own element.
        /// </summary>
        public static string GetFormText(string sForm, string sDefault)
        {
            return GetText(sDefault, FORMSID, sForm);
        }

        public static string GetFormText(string sForm, string sDefault, ReturnTextTypes type)
        {
            return Shape(GetFormText(sForm, sDefault), type);
        }

        public static string GetFormText(string sForm, string sKey, string sDefault)
        {
            return GetText(sDefault, FORMSID, sForm, sKey);
        }

        public static string GetFormText(string sForm, string sKey, string sDefault, ReturnTextTypes type)
        {
            return Shape(GetFormText(sForm, sKey, sDefault), type);
        }

        public static string GetMenuText(string sKey, string sDefault)
        {
            return GetText(sDefault, MENUID, sKey);
        }

        public static string GetMenuText(string sKey, string sDefault, ReturnTextTypes type)
        {
            return Shape(GetMenuText(sKey, sDefault), type);
        }

        public static string GetButtonText(string sKey, string sDefault)
        {
            return GetText(sDefault, BUTTONSID, sKey);
        }

        public static string GetButtonText(string sKey, string sDefault, ReturnTextTypes type)
        {
            return Shape(GetButtonText(sKey, sDefault), type);
        }

        public static string GetToolTipText(string sKey, string sDefault)
        {
            return GetText(sDefault, TOOLTIPSID, sKey);
        }

        public static string GetToolTipText(string sKey, string sDefault, ReturnTextTypes type)
        {
            return Shape(GetToolTipText(sKey, sDefault), type);
        }

        /// <summary>
        /// The text at an XPath into the texts, such as "/CLIENT_SIDE/FORMS/CalProcedure/lblX"
        /// (the report text links); "" when there is none.
        /// </summary>
        public static string GetTextFromPath(string sPath)
        {
            XmlNode node = null;
            try
            {
                node = _xmlDoc.SelectSingleNode(sPath);
            }
            catch (System.Xml.XPath.XPathException)
            {
            }
            XmlAttribute attr = node == null || node.Attributes == null ? null : node.Attributes[TEXTID];
            return attr == null ? "" : attr.Value;
        }

        #region Edit mode of the UI text menus

        public static bool IsEditMode
        {
            get { return _editStartXml != null; }
        }

        /// <summary>
        /// True in edit mode once the texts differ from those at BeginEdit.
        /// </summary>
        public static bool IsChanged
        {
            get { return IsEditMode && _xmlDoc.OuterXml != _editStartXml; }
        }

        public static void BeginEdit()
        {
            if (!IsEditMode)
                _editStartXml = _xmlDoc.OuterXml;
        }

        /// <summary>
        /// Leaves edit mode, saving changed texts to the source.
        /// </summary>
        public static void EndEdit()
        {
            if (IsChanged && _source != null)
                _source.SaveUITexts(_xmlDoc.OuterXml, true);
            _editStartXml = null;
        }

        /// <summary>
        /// Leaves edit mode and puts back the texts as they were at BeginEdit.
        /// </summary>
        public static void CancelEdit()
        {
            if (IsChanged)
            {
                _xmlDoc.RemoveAll();
                if (_editStartXml.Length > 0)
                    _xmlDoc.LoadXml(_editStartXml);
            }
            _editStartXml = null;
        }

        #endregion

        /// <summary>
        /// The text attribute of the element reached from CLIENT_SIDE by the names given, or sDefault.
        /// Names are matched as they are, so keys that are no XML names simply are not found.
        /// </summary>
        private static string GetText(string sDefault, params string[] names)
        {
            XmlNode node = _xmlDoc.DocumentElement;
            foreach (string name in names)
            {
                if (node == null || string.IsNullOrEmpty(name))
                    return sDefault;
                node = FindChild(node, name);
            }
            XmlAttribute attr = node == null ? null : node.Attributes[TEXTID];
            return attr == null ? sDefault : attr.Value;
        }

        private static XmlNode FindChild(XmlNode parent, string name)
        {
            foreach (XmlNode child in parent.ChildNodes)
                if (child.NodeType == XmlNodeType.Element && child.Name == name)
                    return child;
            return null;
        }

        private static string Shape(string text, ReturnTextTypes type)
        {
            if (type != ReturnTextTypes.WithoutAmpersand || text == null)
                return text;
            return text.Replace("&&", "\0").Replace("&", "").Replace("\0", "&");
        }

        /// <summary>
        /// Replaces %1 by the first argument, %2 by the second and so on; the highest number first,
        /// so %1 does not eat the start of %10.
        /// </summary>
        private static string PutArguments(string text, object[] args)
        {
            if (text == null || args == null)
                return text;
            for (int i = args.Length; i >= 1; i--)
                text = text.Replace("%" + i, args[i - 1] == null ? "" : args[i - 1].ToString());
            return text;
        }
    }
}
