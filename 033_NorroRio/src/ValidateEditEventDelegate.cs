namespace NorroRio
{
	/// <summary>
	/// This delegate is called when an editing control tries to leave a validating cell.
	/// </summary>
	public delegate void ValidateEditEventDelegate(object sender, ValidateEditEventArgs e);
}
