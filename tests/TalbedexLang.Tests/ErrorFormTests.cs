/*
 * Checks that an error dialog built under the shared test texts takes its button captions from the
 * text source, and that choosing an icon moves the message box right to make room for the picture.
 */
using System;
using RalvaRa;
using TalbedexLang;
using Xunit;

namespace TalbedexLang.Tests
{
    [Collection("LangMan")]
    public class ErrorFormTests
    {
        [Fact]
        public void ErrorDialogShowsIconAndButtonTextsFromTheTextSource()
        {
            LangMan.SetUITextSource(new XmlTextSource(LangManTests.Texts));
            try
            {
                using (var form = new ErrorForm())
                {
                    // The close caption comes from tbutClose in the shared texts, with its
                    // ampersand kept.
                    Assert.Equal("Schlie&ßen", form.Controls["butClose"].Text);
                    Assert.Equal("eMail", form.Controls["butMail"].Text);

                    form.Picture = ErrorForm.ErrorIcon.Warning;
                    var picture = (System.Windows.Forms.PictureBox)form.Controls["pictureBox"];
                    Assert.NotNull(picture.Image);
                    Assert.Equal(52, form.Controls["msgTextBox"].Left);

                    form.Picture = ErrorForm.ErrorIcon.None;
                    Assert.Equal(10, form.Controls["msgTextBox"].Left);
                }
            }
            finally
            {
                // Resetting the static source keeps other tests in the collection from seeing
                // these texts.
                LangMan.SetUITextSource(null);
            }
        }
    }
}
