/*
 * Tests the static LangMan through an in-memory text source. With a source set, a lookup reads the
 * text attribute of the matching element under CLIENT_SIDE and falls back to the given default.
 * With no source, every lookup gives its default. Placeholders %1, %2 and so on are filled from
 * the trailing arguments. BeginEdit opens an edit that CancelEdit undoes and EndEdit keeps,
 * handing the whole document to the source for saving.
 */
using System.Windows.Forms;
using TalbedexLang;
using ValleRo;
using Xunit;

namespace TalbedexLang.Tests
{
    /// <summary>
    /// LangMan is static: every test that sets its source runs in this one collection.
    /// </summary>
    [CollectionDefinition("LangMan", DisableParallelization = true)]
    public class LangManCollection
    {
    }

    /// <summary>
    /// A text source as the server hands it over: the CLIENT_SIDE element of the language file.
    /// </summary>
    internal class XmlTextSource : IUITextSource
    {
        public string Xml;
        /// <summary>
        /// Stays null until SaveUITexts is called, which lets the edit test tell EndEdit from
        /// CancelEdit; the manuallySaved flag is not kept.
        /// </summary>
        public string Saved;

        public XmlTextSource(string xml)
        {
            Xml = xml;
        }

        public string xmlGetUITexts()
        {
            return Xml;
        }

        public void SaveUITexts(string xmlText, bool manuallySaved)
        {
            Saved = xmlText;
        }

        public void ConvertUITexts()
        {
        }
    }

    [Collection("LangMan")]
    public class LangManTests
    {
        /// <summary>
        /// Group elements hold keys whose text attribute is the translation. Forms nest their keys
        /// in a form element whose own text is the caption. Ampersands are escaped because the
        /// string is XML.
        /// </summary>
        internal const string Texts =
            "<CLIENT_SIDE>" +
            "<UNIVERSAL><error_heading default=\"Error\" text=\"Fehler\"/></UNIVERSAL>" +
            "<DIALOGS><file_missing default=\"File %1 not found\" text=\"Datei %1 fehlt (%2)\"/></DIALOGS>" +
            "<FORMS><UserView text=\"Benutzer\"><lblName default=\"Name\" text=\"Name:\"/></UserView></FORMS>" +
            "<MENU><mnuFile default=\"&amp;File\" text=\"&amp;Datei\"/></MENU>" +
            "<BUTTONS><tbutClose default=\"Close\" text=\"Schlie&amp;ßen\"/></BUTTONS>" +
            "<REPORTS><ADDEDTEXTVARIABLES><lblATRows text=\"Zeilen\"/></ADDEDTEXTVARIABLES></REPORTS>" +
            "</CLIENT_SIDE>";

        [Fact]
        public void TextsComeFromTheSourceAndUnknownKeysGiveTheDefault()
        {
            LangMan.SetUITextSource(new XmlTextSource(Texts));

            Assert.Equal("Fehler", LangMan.GetuniversalText("error_heading", "Error"));
            // %1 and %2 take the arguments after the default, in order; the integer 3 is written
            // as its digits.
            Assert.Equal("Datei a.xml fehlt (3)", LangMan.GetDialogText("file_missing", "File %1 not found", "a.xml", 3));
            Assert.Equal("Name:", LangMan.GetFormText("UserView", "lblName", "Name"));
            // With the Caption type, the second argument is the default and the text comes from
            // the form element itself.
            Assert.Equal("Benutzer", LangMan.GetFormText("UserView", "User", LangMan.ReturnTextTypes.Caption));
            Assert.Equal("&Datei", LangMan.GetMenuText("mnuFile", "&File", LangMan.ReturnTextTypes.MenuText));
            // WithoutAmpersand drops the access-key marker that MenuText keeps.
            Assert.Equal("Datei", LangMan.GetMenuText("mnuFile", "&File", LangMan.ReturnTextTypes.WithoutAmpersand));
            Assert.Equal("Zeilen", LangMan.GetTextFromPath("/CLIENT_SIDE/REPORTS/ADDEDTEXTVARIABLES/lblATRows"));

            // Unknown keys, groups and forms, and keys that are no XML names, give the default.
            Assert.Equal("Unknown b.xml", LangMan.GetDialogText("no_such_key", "Unknown %1", "b.xml"));
            Assert.Equal("Address", LangMan.GetFormText("UserView", "lblAddress", "Address"));
            Assert.Equal("Position Count", LangMan.GetFormText("NoView", "Position Count", "Position Count"));
            Assert.Equal("", LangMan.GetTextFromPath("/CLIENT_SIDE/REPORTS/none"));
        }

        [Fact]
        public void WithoutSourceEveryCallGivesItsDefaultWithArguments()
        {
            LangMan.SetUITextSource(null);

            Assert.Equal("Error", LangMan.GetuniversalText("error_heading", "Error"));
            Assert.Equal("", LangMan.GetuniversalText("error_heading"));
            Assert.Equal("Item 7 of 12 (x)", LangMan.GetDialogText("k", "Item %1 of %2 (%3)", 7, "12", "x"));
            // %10 is read as the tenth argument, not as %1 followed by a zero, so the tenth value
            // ends the result.
            Assert.Equal("a1 j", LangMan.GetDialogText("k", "%1 %10", "a1", "b", "c", "d", "e", "f", "g", "h", "i", "j"));
            Assert.Equal("Close", LangMan.GetButtonText("tbutClose", "Close"));
            // Without a source, the loaded document stays empty.
            Assert.Empty(LangMan.xmlDoc.ChildNodes);
        }

        [Fact]
        public void EditModeSavesChangedTextsOrPutsThemBack()
        {
            var source = new XmlTextSource(Texts);
            LangMan.SetUITextSource(source);
            Assert.False(LangMan.IsEditMode);

            LangMan.BeginEdit();
            Assert.True(LangMan.IsEditMode);
            Assert.False(LangMan.IsChanged);
            // Edits go straight into the loaded document, and IsChanged turns true after the
            // change.
            LangMan.xmlDoc.SelectSingleNode("/CLIENT_SIDE/UNIVERSAL/error_heading").Attributes["text"].Value = "Fehlschlag";
            Assert.True(LangMan.IsChanged);
            // Cancelling brings back the text from before BeginEdit and saves nothing.
            LangMan.CancelEdit();
            Assert.False(LangMan.IsEditMode);
            Assert.Equal("Fehler", LangMan.GetuniversalText("error_heading", "Error"));
            Assert.Null(source.Saved);

            LangMan.BeginEdit();
            LangMan.xmlDoc.SelectSingleNode("/CLIENT_SIDE/UNIVERSAL/error_heading").Attributes["text"].Value = "Fehlschlag";
            // EndEdit keeps the change and passes the whole document, from its CLIENT_SIDE root,
            // to SaveUITexts.
            LangMan.EndEdit();
            Assert.False(LangMan.IsEditMode);
            Assert.Equal("Fehlschlag", LangMan.GetuniversalText("error_heading", "Error"));
            Assert.Contains("text=\"Fehlschlag\"", source.Saved);
            Assert.StartsWith("<CLIENT_SIDE>", source.Saved);
        }
    }
}
