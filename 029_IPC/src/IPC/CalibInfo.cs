/*
 * Flag bits that select which calibrator information fields to query; All sets all eight bits.
 */
using System;

namespace IPC
{
	[FlagsAttribute]
	public enum CalibInfo : byte
	{
		CALIBR_INFO_MANR = 0x01,
		CALIBR_INFO_MODEL = 0x02,
		CALIBR_INFO_SN = 0x04,
		CALIBR_INFO_VER = 0x08,
		CALIBR_INFO_OPTIONS = 0x10,
		CALIBR_INFO_FREEMEM = 0x20,
		CALIBR_INFO_MXNBRSCR = 0x40,
		CALIBR_INFO_OPTIONS_EXT = 0x80,
		All = 0xff
	};
}
