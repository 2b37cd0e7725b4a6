namespace NorroRio
{
	/// <summary>
	/// This delegate is called when the selection list is selected in selection list editing control.
	/// </summary>
	public delegate void SelectionListSelectEventDelegate(object sender, GridEventArgs e);
}
