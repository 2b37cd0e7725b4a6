/*
 * Callback signature that returns an ArrayList of BCPIK entries for a calibrator, given an
 * id-length handling mode.
 */
using System.Collections;
using Conversion;

namespace Conversion
{
	public delegate ArrayList GetBCPIKListDelegate(ValtaRa.Constants.IdLenghtHandling cuttype, ValtaRa.Calibrator calibID);
}
