/*
 * Returns the COM port list by copying an empty ArrayList, so the array always has zero length and
 * is never null.
 */
using System;
using System.Collections;

using ValleRo.RenleRo;

namespace SelsaRel.Unix
{
	internal class OSData
	{
		public static ComPortData[] ListOfComPorts()
		{
			ArrayList portsList = new ArrayList();

			ComPortData [] portsArr = new ComPortData[portsList.Count];

			portsList.CopyTo(portsArr);

			return portsArr;
		}
	}
}
