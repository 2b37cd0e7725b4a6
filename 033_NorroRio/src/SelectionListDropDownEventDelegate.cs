namespace NorroRio
{
	/// <summary>
	/// This delegate is called when the user drops down the selection in selection column.
	/// </summary>
	public delegate void SelectionListDropDownEventDelegate(object sender, GridEventArgs e);
}
