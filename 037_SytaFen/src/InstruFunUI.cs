using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

using JalriZo;
using BxChartControlLibrary;
using ValleRo;
using ValtaRa;

using NorroRio;

using RenmeNia.IoBlockUI;


namespace SytaFen
{
	/// <summary>
	/// Summary description for InstruFun.
	/// </summary>
	public class InstruFunUI : System.Windows.Forms.UserControl
	{
		/// <summary>
		/// Holds the caller's object directly, so changes made elsewhere are seen by GetData.
		/// </summary>
		private ValtaRa.InstrumentFunction instruFun = null;

		/// <summary> 
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// Designer layout only sets the name and size, so the control starts empty.
		/// </summary>
		public InstruFunUI()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();
		}

		/// <summary>
		/// Returns the function last passed to SetData, or null before any call.
		/// </summary>
		public ValtaRa.InstrumentFunction GetData()
		{
			return instruFun;
		}

		/// <summary>
		/// Only stores the function; nothing on this control is refreshed from it.
		/// </summary>
		public void SetData(ValtaRa.InstrumentFunction instruFun )
		{
			this.instruFun = instruFun;
		}

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			// The base class must still release its handle even when called from the finalizer.
			base.Dispose( disposing );
		}

		#region Component Designer generated code
		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			// 
			// InstruFunUI
			// 
			this.Name = "InstruFunUI";
			this.Size = new System.Drawing.Size(520, 224);
		}
		#endregion
	}
}
