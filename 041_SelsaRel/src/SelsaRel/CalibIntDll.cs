/*
 * Imports two stdcall entry points from the native calibint.dll, one for calibrator auto-detection
 * and one for enumerating calibrators into a caller buffer, and copies zero-terminated native byte
 * strings into managed strings.
 */
using System;
using System.Runtime.InteropServices;

namespace SelsaRel
{
	///<summary>
	///Class containing all calibrator communication dll
	///</summary>
	public class CalibIntDll
	{
		private const string dllName = "calibint.dll";

		[DllImport(dllName,EntryPoint="_AutoDetection", CallingConvention=CallingConvention.StdCall)]
		[CLSCompliant(false)]
		public static unsafe extern uint AutoDetection(byte* portData);

		[DllImport(dllName,EntryPoint="_EnumCalrs", CallingConvention=CallingConvention.StdCall)]
		[CLSCompliant(false)]
		public static unsafe extern uint EnumCalrs(byte* buffer, uint buffLen, out uint defaultCalrID);
	}

	class AuxFunctions
	{
		/// <summary>
		/// Counts bytes up to the zero terminator, then maps each byte to the char with the same
		/// code. A zero first byte yields an empty string.
		/// </summary>
		public static unsafe string GetString(byte* adrs)
		{
			byte* ptr = adrs;
			int len = 0;
			while(*ptr++ != 0)
				len++;

			char[] chars = new char[len];
			ptr = adrs;
			for(int i = 0; i < len; ++i)
				chars[i] = (char)(*ptr++);

			return new string(chars, 0, len);
		}
		/// <summary>
		/// The string's address is taken from the 32-bit value stored at adrs, not from adrs
		/// itself.
		/// </summary>
		public static unsafe string GetString(uint* adrs)
		{
			return GetString((byte*)(*adrs));
		}
	}
}
