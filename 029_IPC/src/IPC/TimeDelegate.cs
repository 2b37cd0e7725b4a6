/*
 * Callback signature delivering a DateTime reported by the calibrator.
 */
using System;

namespace IPC
{
	public delegate void TimeDelegate(object sender, DateTime datetime);
}
