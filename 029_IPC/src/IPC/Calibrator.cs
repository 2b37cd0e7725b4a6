namespace IPC
{
	public partial class Calibrator
	{
		/// <summary>
		/// The leading digit of the identifier names the maker, as in ValtaRa.Calibrators:
		/// 1xxxxxxx Vellelia, 2xxxxxxx Druck, 3xxxxxxx Fluke.
		/// </summary>
		public Manufacturers ManufacturerID
		{
			get { return (Manufacturers)(Identifier / 10000000); }
		}
	}
}
