namespace CalteRix
{
	internal static class DisplayInstrumentToOperatorHelper
	{
	}
}
