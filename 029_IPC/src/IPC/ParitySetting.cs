/*
 * Serial-port parity choices encoded as single byte values from 0 to 4.
 */
namespace IPC
{
	public enum ParitySetting : byte { NONE=0x00, ODD=0x01, EVEN=0x02, MARK=0x03, SPACE=0x04 }
}
