namespace NorroRio
{
	/// <summary>
	/// This delegate is called when the cell pointer has changed.
	/// </summary>
	public delegate void ChangeCellEventDelegate(object sender, GridEventArgs e);
}
