/*
 * Formats a device link's protocol code and connection string as one listing row; ListHeader gives
 * the matching column titles.
 */
using System;
using System.Text;

namespace ValtaRa.DevCom
{
	[Serializable]public class ComParams
	{
		[CLSCompliant(false)]public uint Protocol;
		public string ConnectionStr;

		public ComParams() { }

		public override string ToString()
		{
			StringBuilder extern_params = new StringBuilder();

			// Protocol 26 prints as 0x001A: at least four uppercase hex digits.
			extern_params.AppendFormat(" 0x{0, 4:X4} ", Protocol);
			extern_params.AppendFormat("  {0, -1}", ConnectionStr);

			return extern_params.ToString();
		}

		public static string ListHeader()
		{
			StringBuilder extern_params = new StringBuilder();

			extern_params.AppendFormat("{0, 8}", "Protocol");
			extern_params.AppendFormat("  {0, -1}", "Connection String");

			return extern_params.ToString();
		}
	}
}
