namespace NorroRio
{
	/// <summary>
	/// This delegate is called when a row is about to be added to table.
	/// </summary>
	public delegate void BeforeAddNewRowEventDelegate(object sender, AddNewRowEventArgs e);
}
