/*
 * Builds a numeric master password from an input string. It takes the digits at ten fixed 1-based
 * positions, weights them 1 to 10 in the order read, and adds the two five-digit groups they form.
 * It then reverses the decimal sum and adds a fixed offset.
 */
using System;

namespace VeltaRia
{
	public class TMasterPassword
	{
		public static string Generate(string samNo)
		{
			string word1, word2;

			char digit = GetDigit(samNo, 1);
			word1 = AppChar("", digit);
			long sum = DigitVal(digit);

			digit = GetDigit(samNo, 8);
			word1 = AppChar(word1, digit);
			sum += 2 * DigitVal(digit);

			digit = GetDigit(samNo, 4);
			word1 = AppChar(word1, digit);
			sum += 3 * DigitVal(digit);

			digit = GetDigit(samNo, 6);
			word1 = AppChar(word1, digit);
			sum += 4 * DigitVal(digit);

			digit = GetDigit(samNo, 9);
			word1 = AppChar(word1, digit);
			sum += 5 * DigitVal(digit);

			digit = GetDigit(samNo, 2);
			word2 = AppChar("", digit);
			sum += 6 * DigitVal(digit);

			digit = GetDigit(samNo, 10);
			word2 = AppChar(word2, digit);
			sum += 7 * DigitVal(digit);

			digit = GetDigit(samNo, 5);
			word2 = AppChar(word2, digit);
			sum += 8 * DigitVal(digit);

			digit = GetDigit(samNo, 7);
			word2 = AppChar(word2, digit);
			sum += 9 * DigitVal(digit);

			digit = GetDigit(samNo, 3);
			word2 = AppChar(word2, digit);
			sum += 10 * DigitVal(digit);

			if (word1.Length > 0)
				sum += (long)Int64.Parse(word1);

			if (word2.Length > 0)
				sum += (long)Int64.Parse(word2);

			word1 = sum.ToString();
			word2 = "";
			// The reversal drops trailing zeros once parsed. For example, 120 becomes "021" and
			// parses as 21.
			for (int i = word1.Length - 1; i >= 0; --i)
				word2 += word1[i];

			// Worked example for "12": word1 is "1" and word2 is "2", the weighted sum is 1 + 12 =
			// 13, adding 1 and 2 gives 16, reversing gives 61, and the result is 26797.
			sum = 26736;
			if (word2.Length > 0)
				sum += (long)Int64.Parse(word2);

			return sum.ToString();
		}

		/// <summary>
		/// Positions are 1-based. A missing position or a non-digit becomes '\0', which adds
		/// nothing to the sum and is left out of both groups.
		/// </summary>
		private static char GetDigit(string number, int index)
		{
			index--;
			char digit = index < number.Length ? number[index] : '\0';
			if ((digit < '0') || (digit > '9'))
				digit = '\0';
			return digit;
		}
		private static int DigitVal(char digit)
		{
			return digit == '\0' ? 0 : digit - '0';
		}
		private static string AppChar(string s, char c)
		{
			return c == '\0' ? s : s + c.ToString();
		}

	}
}
