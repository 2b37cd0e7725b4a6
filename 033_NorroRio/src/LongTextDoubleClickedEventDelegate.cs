namespace NorroRio
{
	/// <summary>
	/// This delegate is called when the user double clicks on long text editor.
	/// </summary>
	public delegate void LongTextDoubleClickedEventDelegate(object sender, GridEventArgs e);
}
