/*
 * Text lookup contract: each method takes a key and a default text, grouped by kind into
 * universal, message, report, dialog and form texts.
 */
namespace ValleRo
{
	/// <summary>
	/// Summary description for IUIText.
	/// </summary>
	public interface IUIText
	{
        string GetUniversalText(string sKey, string sDefault);
        string GetUniversalText(string sKey, string sDefault, bool sClientSide);
        string GetMessageText(string sKey, string sDefault);
        string GetReportText(string sKey, string sDefault);
        /// <summary>
        /// Message variant with one extra string argument.
        /// </summary>
        string GetMessageText(string sKey, string sDefault, string arg1);
        string GetDialogText(string sKey, string sDefault);
        string GetExistingFormText(string sGroup, string sKey, string sDefault);
	}
}
