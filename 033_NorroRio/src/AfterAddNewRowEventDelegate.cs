namespace NorroRio
{
	/// <summary>
	/// This delegate is called after a row has been added to the table.
	/// </summary>
	public delegate void AfterAddNewRowEventDelegate(object sender, GridEventArgs e);
}
