/*
 * Asks Windows, through GetLocaleInfo, whether the user's default locale uses metric measurement.
 */
using System.Runtime.InteropServices;

namespace Conversion
{
    internal class SystemLocale
    {
        private const uint LOCALE_USER_DEFAULT = 1024U;
        private const uint LOCALE_IMEASURE = 13U;

        [DllImport("kernel32.dll", CharSet = CharSet.Auto)]
        public static extern int GetLocaleInfo(uint Locale, uint LCType, string lpLCData, int cchData);
        
        public static bool IsMetric()
        {
            try
            {
                string text = new string('A', 3);
                // The literals equal LOCALE_USER_DEFAULT and LOCALE_IMEASURE.
                if (GetLocaleInfo(1024u, 13u, text, text.Length) == 0)
                {
                    return false;
                }

                // True only when the call succeeds and the returned first character is '0'; a
                // failure or an exception gives false.
                if (text.ToCharArray()[0] == '0')
                {
                    return true;
                }

                return false;
            }
            catch
            {
                return false;
            }
        }
    }
}
