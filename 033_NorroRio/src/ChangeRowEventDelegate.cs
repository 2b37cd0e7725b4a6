namespace NorroRio
{
	/// <summary>
	/// This delegate is called when the current row has changed.
	/// </summary>
	public delegate void ChangeRowEventDelegate(object sender, GridEventArgs e);
}
