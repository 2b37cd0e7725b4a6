/*
 * Shows a modal editor for a list of views and keeps, in a static flag, whether the user saved
 * during it. Errors while showing are reported through ErrorForm.
 */
using System;
using System.Collections;

using RalvaRa;

namespace QuariVo
{
	/// <summary>
	/// Editor.
	/// </summary>
	public class Editor
	{
		private static bool _Edited = false;

		public static void Show(ArrayList list)
		{
			try
			{
				Editor.Edited = false;

				using ( UIEditorForm frmEditor = new UIEditorForm(list) )
				{
					frmEditor.ShowDialog();
				}
			}
			catch (Exception err) 
			{ ErrorForm.Show(err); }
		}
		
		public static bool Edited 
		{
			set
			{
				_Edited = value;
			}
			get
			{
				return _Edited;
			}
		}

	}

	enum EditStates
	{
		IDLE,
		EDIT
	}
}
