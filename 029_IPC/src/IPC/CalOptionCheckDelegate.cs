/*
 * Callback signature checking calibrator options; setting the ref flag asks to break
 * communication.
 */
using Conversion;

namespace IPC
{
	public delegate void CalOptionCheckDelegate(object sender, CalibratorInfoDef calibrator, ref bool BreakCommunication);
}
