/*
 * Callback signature delivering an InstrSendConfirmation together with the instrument's ik string.
 */
namespace IPC
{
	public delegate void SendInstrumentConfirmationDelegate(object sender, Conversion.InstrSendConfirmation confirmation, string ik);
}
