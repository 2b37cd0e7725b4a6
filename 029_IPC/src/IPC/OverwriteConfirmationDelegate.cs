/*
 * Callback signature asking whether to overwrite an instrument; the handler sets the ref flag.
 */
namespace IPC
{
	public delegate void OverwriteConfirmationDelegate(object sender, ref bool OverwriteInstrument);
}
