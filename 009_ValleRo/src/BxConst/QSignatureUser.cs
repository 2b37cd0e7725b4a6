using System;

namespace ValleRo
{
	/// <summary>
	/// Maps a signature target to the column of table SIGNATURE that holds the target's code.
	/// </summary>
	public class QSignatureUser
	{
		/// <summary>
		/// The column for the target, for example "DEVCODE" for a device. A position-and-device
		/// signature is kept under the position.
		/// </summary>
		public string GetList(BxConst.QSignatureTargets target)
		{
			switch (target)
			{
				case BxConst.QSignatureTargets.POSCODE:
				case BxConst.QSignatureTargets.POSDEVCODE:
					return "POSCODE";
				case BxConst.QSignatureTargets.DEVCODE:
					return "DEVCODE";
				case BxConst.QSignatureTargets.EVENTCODE:
					return "EVENTCODE";
				default:
					throw new ArgumentException("A signature needs a target.", "target");
			}
		}
	}
}
