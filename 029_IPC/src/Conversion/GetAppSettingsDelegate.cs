/*
 * Callback signature that returns the current ValtaRa.AppSettings on request.
 */
namespace Conversion
{
	public delegate ValtaRa.AppSettings GetAppSettingsDelegate();
}
