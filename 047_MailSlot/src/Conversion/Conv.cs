namespace Conversion
{
    public class Conv
    {
        /// <summary>
        /// Shared by all callers; stays CODE_OK until SetCodePage assigns another value.
        /// </summary>
        private static CodePages codePage = CodePages.CODE_OK;

        /// <summary>
        /// функция переводит из кода активной станции в код общий и определяет кодировку для станции
        /// </summary>
        /// <param name="calibratorID">Код станции</param>
        /// <param name="codepage">Кодировка, переданная в Учет</param>
        public static void SetCodePage(int calibratorID, int codepage)
        {
            // IDs below 10000000 or from 20000000 up always get CODE_OK, whatever codepage says.
            if (calibratorID < 10000000)//не верный код
            {
                codePage = CodePages.CODE_OK;
            }
            else if (calibratorID >= 20000000)//дискретный вывод
            {
                codePage = CodePages.CODE_OK;
            }
            else
            {
                //сначала переведем в общий код станции
                calibratorID = (calibratorID - 10000000) / 100;
                switch (calibratorID)
                {
                    case 300:	//счетчик
                    case 500:	//ML-R
                        {
                            // Only 1 and 2 are distinct; 0 and any other value select Windows.
                            switch (codepage)
                            {
                                case 1:	//в Учет передали стол - на станции кодировка стола
                                    {
                                        codePage = CodePages.CODE_KOI8_AC_500;
                                        break;
                                    }
                                case 2:	//в Учет передали DOS - на станции кодировка DOS
                                    {
                                        codePage = CodePages.CODE_DOS_AC_500;
                                        break;
                                    }
                                default://на станции кодировка Windows
                                    {
                                        codePage = CodePages.CODE_WINDOWS_AC_500;
                                        break;
                                    }
                            }
                            break;
                        }
                    default:
                        {
                            codePage = CodePages.CODE_OK;
                            break;
                        }
                }
            }
        }

        /// <summary>
        /// Метод записи целочисленной переменной в массив по байтам
        /// </summary>
        /// <param name="data">массив данных</param>
        /// <param name="index">начальный индекс</param>
        /// <param name="Value">вставляемый код</param>
        public static void SetInt(sbyte[] data, int index, int Value)
        {
            // Little-endian, low byte first: 0x01020304 is stored as 04 03 02 01. Needs index + 4
            // <= data.Length, or earlier bytes are written before the exception.
            data[index++] = (sbyte)(Value);
            data[index++] = (sbyte)(Value >> 8);
            data[index] = (sbyte)(Value >> 16);
            data[index + 1] = (sbyte)(Value >> 24);
        }

        /// <summary>
        /// Same low-byte-first order; needs index + 2 &lt;= data.Length.
        /// </summary>
        public static void SetShort(sbyte[] data, int index, short Value)
        {
            data[index] = (sbyte)(Value);
            data[index + 1] = (sbyte)(Value >> 8);
        }
    }
}
