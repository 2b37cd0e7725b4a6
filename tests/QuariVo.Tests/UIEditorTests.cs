using System;
using System.Collections;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization;
using System.Windows.Forms;
using System.Xml;
using TalbedexLang;
using ValleRo;
using Xunit;

namespace QuariVo.Tests
{
    /// <summary>
    /// The UI text editor (QuariVo.UIEditorForm): Edit, a click on a caption, a new text in the
    /// Edit Text dialog, Save; the changed texts reach the text source through LangMan's edit mode.
    /// </summary>
    public class UIEditorTests : IDisposable
    {
        /// <summary>A screen with one captioned field, as the editor lists them.</summary>
        public class NameScreen : RenmeNia.DtViewBase
        {
            public NameScreen()
            {
                var caption = new JalriZo.Label { Name = "lblName", Text = "Name", Location = new Point(8, 8), Size = new Size(100, 20) };
                var box = new RenmeNia.DtImprovedTextBox { Name = "txtName", Location = new Point(120, 8), Size = new Size(120, 20), BxTableId = "POSITION", BxFieldId = "POSNAME", BxLabelField = caption };
                Controls.Add(caption);
                Controls.Add(box);
                Name = "NameScreen";
                Size = new Size(300, 60);
            }
        }

        private class TextSource : IUITextSource
        {
            public string Saved;
            public string xmlGetUITexts() { return "<CLIENT_SIDE><FORMS><NameScreen><lblName text=\"Name\"/></NameScreen></FORMS></CLIENT_SIDE>"; }
            public void SaveUITexts(string xmlText, bool manuallySaved) { Saved = xmlText; }
            public void ConvertUITexts() { }
        }

        private readonly TextSource _source = new TextSource();

        public UIEditorTests()
        {
            LangMan.SetUITextSource(_source);
            // The editor reads and writes the hidden fields through the logged-in session; a session
            // that never connected stands in, with a hidden-field service that has no database
            // (Mono has no OleDb, so a real one can't even be made here).
            var session = FormatterServices.GetUninitializedObject(typeof(BrideLia.DataAware.DataAwareSession));
            typeof(BrideLia.Session).GetField("DbhHiddenFields", BindingFlags.Instance | BindingFlags.NonPublic)
                .SetValue(session, FormatterServices.GetUninitializedObject(typeof(FensaVik.DbhHiddenFields)));
            typeof(QualeRia.Talbedex).GetField("_session", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, session);
        }

        public void Dispose()
        {
            LangMan.SetUITextSource(null);
        }

        [Fact]
        public void ChangedCaptionIsSavedThroughTheEditMode()
        {
            using (Form editor = OpenEditor())
            {
                Click(editor, "toolBarEdit");
                Assert.True(LangMan.IsEditMode);
                Control caption = ChangeCaption(editor, "Position name");
                Assert.Equal("Position name", caption.Text);

                // The stand-in session has no database, so writing the hidden fields fails and
                // the error dialog tells so; it is closed here.
                WhenDialogOpens("ErrorForm", dlg => dlg.Close());
                Click(editor, "toolBarSave");
                Assert.False(LangMan.IsEditMode);
                Assert.NotNull(_source.Saved);
                var saved = new XmlDocument();
                saved.LoadXml(_source.Saved);
                Assert.Equal("Position name", saved.SelectSingleNode("/CLIENT_SIDE/FORMS/NameScreen/lblName/@text").Value);
                Assert.True(QuariVo.Editor.Edited);
            }
        }

        [Fact]
        public void SaveTellsTheUserWhenTheHiddenFieldsCannotBeWritten()
        {
            using (Form editor = OpenEditor())
            {
                Click(editor, "toolBarEdit");
                string error = null;
                // The stand-in session has no database, so the hidden fields can't be written.
                WhenDialogOpens("ErrorForm", dlg =>
                {
                    error = dlg.Controls.Find("msgTextBox", true).Single().Text;
                    dlg.Close();
                });

                Click(editor, "toolBarSave");

                Assert.NotNull(error);
                Assert.False(LangMan.IsEditMode);
            }
        }

        [Fact]
        public void CancelPutsTheTextsBackAndSavesNothing()
        {
            using (Form editor = OpenEditor())
            {
                Click(editor, "toolBarEdit");
                ChangeCaption(editor, "Position name");

                Click(editor, "toolBarCancel");
                Assert.False(LangMan.IsEditMode);
                Assert.Null(_source.Saved);
                Assert.Equal("Name", LangMan.GetFormText("NameScreen", "lblName", ""));
                Assert.Equal("Name", ((Panel)Field(editor, "panContainer")).Controls.Find("lblName", true).Single().Text);
            }
        }

        private static Form OpenEditor()
        {
            Type editorType = typeof(QuariVo.Editor).Assembly.GetType("QuariVo.UIEditorForm");
            var editor = (Form)Activator.CreateInstance(editorType, new object[] { new ArrayList { new NameScreen() } });
            editor.Show();
            return editor;
        }

        /// <summary>
        /// A left click on the caption in the editor's panel, and a new text in the Edit Text
        /// dialog that it opens.
        /// </summary>
        private static Control ChangeCaption(Form editor, string text)
        {
            Control caption = ((Panel)Field(editor, "panContainer")).Controls.Find("lblName", true).Single();
            WhenDialogOpens("frmNewText", dlg =>
            {
                dlg.Controls.Find("txtNewText", true).Single().Text = text;
                ((Button)dlg.Controls.Find("butOk", true).Single()).PerformClick();
            });
            object[] args = { caption.Left + 5, caption.Top + 5, new Message() };
            Assert.True((bool)editor.GetType().GetMethod("LeftMouseClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(editor, args));
            return caption;
        }

        private static object Field(object owner, string name)
        {
            return owner.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).GetValue(owner);
        }

        /// <summary>A click on a toolbar button, as the toolbar reports it.</summary>
        private static void Click(Form editor, string button)
        {
            var b = (ToolBarButton)Field(editor, button);
            editor.GetType().GetMethod("ToolBar_ButtonClick", BindingFlags.Instance | BindingFlags.NonPublic)
                .Invoke(editor, new object[] { Field(editor, "ToolBar"), new ToolBarButtonClickEventArgs(b) });
        }

        /// <summary>Runs the action on the named dialog once it is shown modally.</summary>
        private static void WhenDialogOpens(string name, Action<Form> action)
        {
            var timer = new Timer { Interval = 50 };
            timer.Tick += (s, e) =>
            {
                Form dlg = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Name == name && f.Visible);
                if (dlg == null) return;
                timer.Stop();
                timer.Dispose();
                action(dlg);
            };
            timer.Start();
        }
    }
}
