/*
 * Event argument types that carry the affected Row. The validation and add-row variants add a
 * Cancel flag, which starts true for adding a row.
 */
using System;

namespace NorroRio {
	public class GridEventArgs :System.EventArgs {
		public readonly Row Row;

		public GridEventArgs(Row row) {
			this.Row = row;
		}
	}

	public class ValidateEditEventArgs :GridEventArgs {
		public bool Cancel;
		public ValidateEditEventArgs(Row row) :base(row) {
		}
	}

	public class AddNewRowEventArgs :GridEventArgs {
		public bool Cancel = true;
		public AddNewRowEventArgs(Row row) :base(row) {
		}
	}
}
