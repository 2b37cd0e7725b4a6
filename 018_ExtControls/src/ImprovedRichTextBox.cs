using System;
using System.Windows.Forms;

namespace ExtControls {
	/// <summary>
	/// Enables the `MaxLength` functionality that in .NET works only with TextBox 
	/// and has a default value of `2147483647`.
	/// </summary>
	public class ImprovedRichTextBox : RichTextBox {

		/// <summary>
		/// Protected, so only a subclass can be created, and it must override OnTooLongTextPasted.
		/// </summary>
		protected ImprovedRichTextBox() : base() {}

		/// <summary>
		/// Called when a text paste was truncated. You should alert the user when this
		/// method is called.
		/// </summary>
		protected virtual void OnTooLongTextPasted(EventArgs e) {
			// Throws on every over-long paste unless a subclass overrides it.
			throw new NotImplementedException("Must be overridden. Used to show message to the user.");
		}

		protected override void OnKeyDown(KeyEventArgs e) {
			base.OnKeyDown(e);

			var isCtrlV = e.Modifiers == Keys.Control && e.KeyCode == Keys.V;
			var isShiftInsert = e.Modifiers == Keys.Shift && e.KeyCode == Keys.Insert;

			if (isCtrlV || isShiftInsert) {
				// The check ignores any selected text that the paste would replace.
				if (!ReadOnly && Clipboard.ContainsText() &&
				    Text.Length + Clipboard.GetText().Length > MaxLength) {
					SelectedText = Clipboard.GetText().Substring(0, Math.Max(0, MaxLength - Text.Length));
					e.Handled = true;
					e.SuppressKeyPress = true;
					OnTooLongTextPasted(EventArgs.Empty);
				}
			}
		}

	}

}
