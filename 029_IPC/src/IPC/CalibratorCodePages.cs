/*
 * Calibrator character sets; CP_DEFAULT and CP_LATIN1 share 0, so CP_CYRILLIC is 1 and CP_LATIN2
 * is 2.
 */
namespace IPC
{
	public enum CalibratorCodePages : byte { CP_DEFAULT = 0, CP_LATIN1 = 0, CP_CYRILLIC, CP_LATIN2 }
}
