namespace NorroRio
{
	/// <summary>
	/// This delegate is called after the user casts the selection in selection column.
	/// </summary>
	public delegate void SelectionListUpEventDelegate(object sender, GridEventArgs e);
}
