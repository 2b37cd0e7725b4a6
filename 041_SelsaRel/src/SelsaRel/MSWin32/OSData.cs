using System.Runtime.InteropServices;

using ValleRo.RenleRo;

namespace SelsaRel.MSWin32
{
	/// <summary>
	/// Methods and data of general applicability in the MS/Windows operating system.
	/// </summary>
	internal class OSData
	{	/// <summary>
		/// Retrieves the configuration information about the communications ports available.
		/// </summary>
		/// <param name="nodeName">64 part.</param>
		/// <param name="level">4.</param>
		/// <param name="ports">Pointer to buffer for results.</param>
		/// <param name="size">Size of buffer.</param>
		/// <param name="buffSize">Pointer to size of buffer.</param>
		/// <param name="portsNbr">Pointer to receive nbr of ports written.</param>
		/// <returns>
		/// [bool] True if success.
		/// </returns>
		[DllImport("winspool.drv")]
		private static extern unsafe bool EnumPorts(
				string nodeName,	// 64 part
				uint level,			// 4
				byte* ports,		// buffer for results
				uint size,			// size of buffer
				out uint buffSize,	// pointer to size of buffer
				out uint portsNbr );// ptr to receive nbr of ports written
	}
}
