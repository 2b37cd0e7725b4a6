/*
 * Callback signature delivering a calibrator directory listing as an InstrumentIkCollection.
 */
using Conversion;

namespace IPC
{
	public delegate void DirListDelegate(object sender, InstrumentIkCollection list);
}
