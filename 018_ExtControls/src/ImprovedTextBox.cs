/*
 * Extends TextBox to show a "..." label in its bottom-right corner when the text does not fit and
 * the box is unfocused. Gaining focus hides the label, and text changes and resizes update it only
 * while the box is unfocused. A paste that would exceed MaxLength calls OnTooLongTextPasted, which
 * subclasses must override because the base version throws. The constructor is protected, so only
 * subclasses can be created.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace ExtControls {
	public class ImprovedTextBox : TextBox {
		private readonly Label _label;
		/// <summary>
		/// True between GotFocus and LostFocus, and keeps the label hidden while the user edits.
		/// </summary>
		private bool _hasFocus;

		protected ImprovedTextBox() : base() {
			_hasFocus = false;
			_label = new Label();
			_label.Width = 16;
			_label.BackColor = Color.Transparent;
			_label.Text = "...";
			_label.Visible = false;
			this.Controls.Add(_label);
			DoResize();
		}

		protected override void OnTextChanged(EventArgs e) {
			base.OnTextChanged(e);
			if (!_hasFocus) _label.Visible = IsContentBiggerThanTextBox();
		}

		protected override void OnResize(EventArgs e) {
			base.OnResize(e);
			if (!_hasFocus) _label.Visible = IsContentBiggerThanTextBox();
			DoResize();
		}

		protected override void OnGotFocus(EventArgs e) {
			base.OnGotFocus(e);
			_hasFocus = true;
			_label.Visible = false;
		}

		protected override void OnLostFocus(EventArgs e) {
			base.OnLostFocus(e);
			_hasFocus = false;
			_label.Visible = IsContentBiggerThanTextBox();
		}

		/// <summary>
		/// Called when a text paste was truncated. You should alert the user when this
		/// method is called.
		/// </summary>
		protected virtual void OnTooLongTextPasted(EventArgs e) {
			throw new NotImplementedException("Must be overridden. Used to show message to the user.");
		}

		/// <summary>
		/// Empty text never overflows. Multiline text is measured wrapped to the current size and
		/// overflows past width+10 or height. Single-line text is measured within a width of 2000
		/// and overflows past width+4, so a 100-wide box flags text measuring 105.
		/// </summary>
		private bool IsContentBiggerThanTextBox() {
			if (String.IsNullOrEmpty(Text)) {
				return false;
			} else if (Multiline) {
				var runtimeTextBoxSize = new Size(this.Width, Height);
				var specifiedTextBoxSize = TextRenderer.MeasureText(Text, Font, runtimeTextBoxSize,
				                                                    TextFormatFlags.TextBoxControl | TextFormatFlags.WordBreak);
				return specifiedTextBoxSize.Width > (this.Width + 10) || specifiedTextBoxSize.Height > this.Height;
			} else {
				var textSize = new Size(2000, Height);
				var textWidth = TextRenderer.MeasureText(Text, Font, textSize,
				                                         TextFormatFlags.TextBoxControl | TextFormatFlags.WordBreak).Width;
				return textWidth > (this.Width + 4);
			}
		}

		protected void DoResize() {
			if (Multiline) {
				// In multiline mode the label sits 16 pixels further left; at width 200 its X is
				// 168 rather than 184.
				_label.Location = new Point((this.Size.Width - _label.Width - 16), (this.Size.Height - _label.Height));
			} else {
				_label.Location = new Point((this.Size.Width - _label.Width), (this.Size.Height - _label.Height));
			}
		}

		protected override void WndProc(ref Message m) {
			const short PASTE_MESSAGE_ID = 0x302;
			// Counts the selected text that the paste replaces. With 8 characters, a 5-character
			// clipboard, 3 selected and MaxLength 10, 8+5-3=10 is not over the limit, so the hook
			// is not called.
			if (m.Msg == PASTE_MESSAGE_ID && Clipboard.ContainsText() &&
			    Text.Length + Clipboard.GetText().Length - SelectedText.Length > MaxLength) {
				OnTooLongTextPasted(EventArgs.Empty);
			}
			// The hook runs before the paste, and the paste message is still passed on to the base
			// text box.
			base.WndProc(ref m);
		}
	}

}
