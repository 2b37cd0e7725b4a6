/*
 * Flag set of result data kinds, which can be combined, e.g. AsFound | AsLeft = 0x03.
 */
using System;

namespace IPC
{
	[FlagsAttribute]
	public enum DataTypeDef : byte { None = 0, AsFound = 0x01, AsLeft = 0x02, Control = 0x04 }
}
