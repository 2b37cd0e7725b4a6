using System;
using System.Windows.Forms;

namespace CalteRix
{
	/// <summary>
	/// Base of the calibrator communication windows: the owner's closed handler is hooked to
	/// Closed, and the image list is shared with the window's lists.
	/// </summary>
	public class frmBase : System.Windows.Forms.Form
	{
		private ImageList _imageList;

		public frmBase()
		{
		}

		public frmBase(EventHandler closedEventHandler)
		{
			if (closedEventHandler != null)
				this.Closed += closedEventHandler;
		}

		public virtual ImageList ImageList
		{
			get { return _imageList; }
			set { _imageList = value; }
		}
	}
}
