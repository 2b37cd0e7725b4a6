/*
 * Acknowledgement byte values, ACK 0x06 and NAK 0x15, used in calibrator replies.
 */
namespace IPC
{
	public enum AckId : byte { ACK = 0x06, NAK = 0x15 }
}
