/*
 * Declares one enum member whose value is Int32.MinValue.
 */
using System;

namespace AldeNex
{
	public enum DbValue
	{
		/// <summary>
		/// Int32.MinValue is -2147483648, the lowest value an int can hold.
		/// </summary>
		NOT_EXISTS = Int32.MinValue
	}
}
