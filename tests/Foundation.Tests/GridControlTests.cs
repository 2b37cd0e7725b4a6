/*
 * Drives a GridControl with one editable double column and one row, calling its protected mouse
 * and key handlers through reflection. xUnit builds a new class instance for each test, so every
 * test starts from the fresh grid set up in the constructor. EditFirstCell clicks at (10, 5)
 * inside the first cell, which opens a TextBox editor in the grid's inner pane. It then types into
 * the editor and presses a key, after which the tests check committed values, the row count and
 * events.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using NorroRio;
using Xunit;

namespace Foundation.Tests
{
    public class GridControlTests
    {
        private readonly GridControl grid = new GridControl { EditingEnabled = true };
        private readonly Column column = new Column("Value", 80, typeof(double));
        private readonly Control pane;

        /// <summary>
        /// The pane is found by its type name among the first child control's controls. Clicks are
        /// sent to it, and the editor TextBox appears in its Controls.
        /// </summary>
        public GridControlTests()
        {
            grid.Columns.Add(column);
            grid.CurrentRowCount = 1;
            pane = grid.Controls[0].Controls.Cast<Control>().Single(c => c.GetType().Name == "GridPane");
        }

        /// <summary>
        /// OnMouseDown, OnKeyDown and OnClick are protected members of Control, so they are called
        /// through reflection.
        /// </summary>
        private static void Raise(Control control, string method, EventArgs e)
        {
            typeof(Control).GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(control, new object[] { e });
        }

        /// <summary>Clicks the first cell, types the text into its editor and presses the key.</summary>
        private Control EditFirstCell(string text, Keys key)
        {
            Raise(pane, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, 10, 5, 0));
            var editor = pane.Controls.OfType<TextBox>().Single();
            editor.Text = text;
            Raise(editor, "OnKeyDown", new KeyEventArgs(key));
            return editor;
        }

        [Fact]
        public void DownOnTheLastRowAddsARowOnlyWhenAHandlerAllowsIt()
        {
            int added = 0;
            grid.AfterAddNewRowEvent += (s, e) => added++;

            // With no BeforeAddNewRowEvent handler, Down on the only row commits 2.5 but adds no
            // row.
            EditFirstCell("2.5", Keys.Down);
            Assert.Equal(1, grid.CurrentRowCount);
            Assert.Equal(2.5, column.Rows[0].Value);

            // A handler that sets Cancel to false lets the next Down add a row. The count goes to
            // 2, AfterAddNewRowEvent fires once, and the edited value still lands in row 0.
            grid.BeforeAddNewRowEvent += (s, e) => e.Cancel = false;
            EditFirstCell("3", Keys.Down);
            Assert.Equal(2, grid.CurrentRowCount);
            Assert.Equal(1, added);
            Assert.Equal(3.0, column.Rows[0].Value);
        }

        [Fact]
        public void CancelledValidationRestoresTheOldValue()
        {
            // The handler sees the parsed value as a double and cancels negatives.
            grid.ValidateEditEvent += (s, e) => e.Cancel = (double)e.Row.Value < 0;

            EditFirstCell("4", Keys.Up);
            // The first edit commits 4. The second, -1, is refused, so both the cell value and the
            // editor text return to 4.
            var editor = EditFirstCell("-1", Keys.Up);

            Assert.Equal(4.0, column.Rows[0].Value);
            Assert.Equal("4", editor.Text);
        }

        [Fact]
        public void AColumnPutInPlaceThroughTheIndexerCanBeEdited()
        {
            var replacement = new Column("Other", 80, typeof(double));
            // The edit below must reach the column set through the indexer, not the one added in
            // the constructor.
            grid.Columns[0] = replacement;

            EditFirstCell("7", Keys.Up);

            Assert.Equal(7.0, replacement.Rows[0].Value);
        }

        [Fact]
        public void TabMovesToTheNextColumnAfterAClickIntoTheEditor()
        {
            var second = new Column("Next", 80, typeof(double));
            grid.Columns.Add(second);

            Raise(pane, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, 10, 5, 0));
            var editor = pane.Controls.OfType<TextBox>().Single();
            // After a click inside the editor, message 0x100 carrying Keys.Tab goes through the
            // editor's IMessageFilter. The value typed next must land in the second column, which
            // shows that Tab moved the edit there.
            Raise(editor, "OnClick", EventArgs.Empty);
            var tab = Message.Create(editor.Handle, 0x100, (IntPtr)Keys.Tab, IntPtr.Zero);
            ((IMessageFilter)editor).PreFilterMessage(ref tab);
            editor.Text = "6";
            Raise(editor, "OnKeyDown", new KeyEventArgs(Keys.Up));

            Assert.Equal(6.0, second.Rows[0].Value);
        }
    }
}
