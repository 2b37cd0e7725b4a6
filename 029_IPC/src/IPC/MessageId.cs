/*
 * IPC message identifiers, stored as 16-bit values and grouped by numeric range: IPCM messages run
 * from 1 to 137, the test message is 444, TMPM messages are in the 700s and DRVM messages are in
 * the 800s. Many of them pair up as a query and its reply, e.g. CALINFO_QRY 104 and CALINFO 105.
 */
namespace IPC
{
	public enum MessageId : short
	{
		IPCM_ACK = 1,
		IPCM_STOP = 99,
		IPCM_ERROR = 100,
		IPCM_STARTDRV = 101,
		IPCM_STARTACK = 102,
		IPCM_STOPDRV = 103,
		IPCM_CALINFO_QRY = 104,
		IPCM_CALINFO = 105,
		IPCM_BATCH_DWNLD = 106,
		IPCM_QDEF_INPUT = 107,
		IPCM_QDEF_OUTPUT = 108,
		IPCM_BDWNLD_PROCEDURE = 109,
		IPCM_BDWNLD_STRATEGY = 110,
		IPCM_BDWNLD_HDTA = 113,
		IPCM_BDWNLD_TPOINTS = 114,
		IPCM_BDWNLD_CONF = 115,
		IPCM_BATCH_UPLD = 116,
		IPCM_BUPLD_HDRDTA = 117,
		IPCM_BUPLD_RESULTS = 118,
		IPCM_BUPLD_END = 119,
		IPCM_MISCINFO = 121,
		IPCM_DIRLIST_QRY = 122,
		IPCM_DIRLIST = 123,
		IPCM_DELETE = 124,
		IPCM_POSITION_NAME = 125,
		IPCM_DUT_SN = 126,
		IPCM_BEFORE_CAL_NOTE = 127,
		IPCM_ADJUSTMENT_NOTE = 128,
		IPCM_AFTER_CAL_NOTE = 129,
		IPCM_MEAS_MODULE_QRY = 130,
		IPCM_MEAS_MODULE_DEF = 131,
		IPCM_CAL_RESULTS_NOTE = 132,
		IPCM_GET_TIME = 133,
		IPCM_CURRENT_TIME = 134,
		IPCM_SET_TIME = 135,		// No response
		IPCM_DUT_UPLD = 136,
		IPCM_DUT_INFO = 137,

		IPCM_TEST_MSGE = 444,

		TMPM_OLC_QDEF_OUTPUT = 701,
		TMPM_OLC_GET_READINGS = 702,

		DRVM_0 = 800,
		DRVM_STDHDRDTA = 801,
		DRVM_TPOINTS = 802,
		DRVM_NOTIFY_ON = 803,
		DRVM_NOTIFY_OFF = 804,

		/// <summary>
		/// Base value for user-defined messages; identifiers from 900 up are reserved for them.
		/// </summary>
		USER_DEF_MSGES_0 = 900
	};
}
