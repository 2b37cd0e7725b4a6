using System;
using System.Collections;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization;
using System.Windows.Forms;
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
            // The editor reads the hidden fields through the logged-in session; a session that
            // never connected stands in.
            var session = FormatterServices.GetUninitializedObject(typeof(BrideLia.DataAware.DataAwareSession));
            typeof(QualeRia.Talbedex).GetField("_session", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, session);
        }

        public void Dispose()
        {
            LangMan.SetUITextSource(null);
        }

        [Fact]
        public void ChangedCaptionIsSavedThroughTheEditMode()
        {
            Type editorType = typeof(QuariVo.Editor).Assembly.GetType("QuariVo.UIEditorForm");
            using (var editor = (Form)Activator.CreateInstance(editorType, new object[] { new ArrayList { new NameScreen() } }))
            {
                editor.Show();
                Click(editor, "toolBarEdit");
                Assert.True(LangMan.IsEditMode);

                var panel = (Panel)Field(editor, "panContainer");
                Control caption = panel.Controls.Find("lblName", true).Single();
                WhenDialogOpens("frmNewText", dlg =>
                {
                    dlg.Controls.Find("txtNewText", true).Single().Text = "Position name";
                    ((Button)dlg.Controls.Find("butOk", true).Single()).PerformClick();
                });
                var message = new Message();
                object[] args = { caption.Left + 5, caption.Top + 5, message };
                Assert.True((bool)editorType.GetMethod("LeftMouseClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(editor, args));
                Assert.Equal("Position name", caption.Text);

                Click(editor, "toolBarSave");
                Assert.False(LangMan.IsEditMode);
                Assert.NotNull(_source.Saved);
                Assert.Contains("Position name", _source.Saved);
                Assert.True(QuariVo.Editor.Edited);
            }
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
