namespace Conversion
{
    /// <summary>
    /// Кодировка строк станции, выбранная Conv.SetCodePage.
    /// </summary>
    public enum CodePages
    {
        CODE_OK,             //без перекодировки (Windows-1252)
        CODE_KOI8_AC_500,    //KOI8-R
        CODE_DOS_AC_500,     //DOS 866
        CODE_WINDOWS_AC_500  //Windows-1251
    }
}
