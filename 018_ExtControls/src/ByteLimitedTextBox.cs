using System;
using System.Windows.Forms;

namespace ExtControls {
	/// <summary>
	/// ImprovedTextBox whose content is also held within a limit that the owner sets, such as the
	/// byte length of a database column: ContentByteLimiter returns true for a text that is too long.
	/// Typing or pasting that would make the text too long is refused; a refused paste calls
	/// OnTooLongTextPasted.
	/// </summary>
	public class ByteLimitedTextBox : ImprovedTextBox {

		protected ByteLimitedTextBox() : base() {}

		/// <summary>
		/// Returns true when the given text exceeds the limit. Nothing sets no limit.
		/// </summary>
		public Func<string, bool> ContentByteLimiter { get; set; }

		private bool IsTooLongWith(string input) {
			if (ContentByteLimiter == null) return false;
			// The input replaces the selection at the caret.
			string text = Text.Substring(0, SelectionStart) + input + Text.Substring(SelectionStart + SelectionLength);
			return ContentByteLimiter(text);
		}

		protected override void OnKeyPress(KeyPressEventArgs e) {
			base.OnKeyPress(e);
			if (!e.Handled && !Char.IsControl(e.KeyChar) && IsTooLongWith(e.KeyChar.ToString())) {
				e.Handled = true;
			}
		}

		protected override void WndProc(ref Message m) {
			// WM_PASTE
			const short PASTE_MESSAGE_ID = 0x302;
			if (m.Msg == PASTE_MESSAGE_ID && Clipboard.ContainsText() && IsTooLongWith(Clipboard.GetText())) {
				OnTooLongTextPasted(EventArgs.Empty);
				return;
			}
			base.WndProc(ref m);
		}
	}

}
