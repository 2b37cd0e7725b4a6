/*
 * Signature target codes from -1 to 8; the value 3 is skipped.
 */
using System;
using ValtaRa;

namespace ValleRo.BxConst
{
	[Serializable]
	public enum QSignatureTargets
	{
		NONE      = -1,
		POSCODE   = 0,
		DEVCODE   = 1,
		EVENTCODE = 2,
		POSDEVCODE   = 4,
		// Read by QualeRia (013)
		SignOther = 5,
		annual_hinumber = 6,
		stockings_mana = 7,
		warehouses_mana = 8
	}
}
