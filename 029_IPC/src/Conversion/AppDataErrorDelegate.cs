/*
 * Callback signature for reporting an IpcmError raised while handling application data.
 */
namespace Conversion
{
	public delegate void AppDataErrorDelegate(IpcmError error);
}
