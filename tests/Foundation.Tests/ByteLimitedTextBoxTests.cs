/*
 * Drives ByteLimitedTextBox through a subclass that counts refused pastes and exposes the paste
 * and key-press handling, with a limiter that refuses text over 6 UTF-8 bytes.
 */
using System;
using System.Text;
using System.Windows.Forms;
using ExtControls;
using Xunit;

namespace Foundation.Tests
{
    public class ByteLimitedTextBoxTests
    {
        private class NoteBox : ByteLimitedTextBox
        {
            public int TooLongPastes;

            /// <summary>
            /// Not calling the base turns each refused paste into a plain count the test can check.
            /// </summary>
            protected override void OnTooLongTextPasted(EventArgs e)
            {
                TooLongPastes++;
            }

            /// <summary>
            /// The text is put on the clipboard first, then message 0x302 is handed straight to
            /// WndProc, so the box's own handling runs without a message loop.
            /// </summary>
            public void Paste(string clip)
            {
                Clipboard.SetText(clip);
                var m = Message.Create(Handle, 0x302, IntPtr.Zero, IntPtr.Zero);
                WndProc(ref m);
            }

            /// <summary>
            /// Only OnKeyPress is raised, so Text never changes here and each key is judged against
            /// "abcä". Handled set to true means the key was refused.
            /// </summary>
            public bool Type(char c)
            {
                var e = new KeyPressEventArgs(c);
                OnKeyPress(e);
                return e.Handled;
            }
        }

        [Fact]
        public void PasteOrKeyOverTheByteLimitIsRefused()
        {
            using (var box = new NoteBox())
            {
                // At most 6 UTF-8 bytes; "ä" takes two.
                box.ContentByteLimiter = text => Encoding.UTF8.GetByteCount(text) > 6;
                box.Text = "abcä";
                box.SelectionStart = box.Text.Length;

                // "abcä" already takes 5 bytes, so three more make 8 and the paste is refused with
                // the text untouched.
                box.Paste("xyz");
                Assert.Equal(1, box.TooLongPastes);
                Assert.Equal("abcä", box.Text);

                // 'x' makes 6 bytes, which is not over the limit. 'ö' makes 5 + 2 = 7 and is
                // refused. Backspace is let through.
                Assert.False(box.Type('x'));
                Assert.True(box.Type('ö'));
                Assert.False(box.Type('\b'));
            }
        }
    }
}
