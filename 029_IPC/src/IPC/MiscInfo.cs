/*
 * Status codes in miscellaneous info messages; WAIT is 3, NEXT_ACTION 4, RESET_BATCH 5.
 */
namespace IPC
{
	public enum MiscInfo : byte
	{
		OK = 1,
		CANCEL,
		WAIT,
		NEXT_ACTION,
		RESET_BATCH,
		FORMAT_PCMCIA = 20
	} // MiscInfo
}
