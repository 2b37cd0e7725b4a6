/*
 * Serial-port stop-bit settings encoded as byte values 0 to 2.
 */
namespace IPC
{
	public enum StopBits : byte { ONE_STOPBIT = 0x00, ONEHALF_STOPBITS = 0x01, TWO_STOPBITS = 0x02 }
}
