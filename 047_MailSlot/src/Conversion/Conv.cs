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

        /// <summary>
        /// Float as its 4 IEEE-754 bytes, low byte first.
        /// </summary>
        public static void SetFloat(sbyte[] data, int index, float Value)
        {
            SetInt(data, index, System.BitConverter.ToInt32(System.BitConverter.GetBytes(Value), 0));
        }

        /// <summary>
        /// Writes Value in the station's code page into a field of length bytes, cut to fit and
        /// padded with zeros. Characters the code page lacks become '?'.
        /// </summary>
        public static void SetString(sbyte[] data, int index, int length, string Value)
        {
            byte[] bytes = Encoding().GetBytes(Value ?? "");
            for (int i = 0; i < length; i++)
            {
                data[index + i] = i < bytes.Length ? (sbyte)bytes[i] : (sbyte)0;
            }
        }

        public static int ToInt(sbyte[] data, int index)
        {
            return (byte)data[index] | ((byte)data[index + 1] << 8) | ((byte)data[index + 2] << 16) | ((byte)data[index + 3] << 24);
        }

        public static short ToShort(sbyte[] data, int index)
        {
            return (short)((byte)data[index] | ((byte)data[index + 1] << 8));
        }

        public static float ToFloat(sbyte[] data, int index)
        {
            return System.BitConverter.ToSingle(System.BitConverter.GetBytes(ToInt(data, index)), 0);
        }

        /// <summary>
        /// Reads a field of length bytes in the station's code page, up to its first zero byte.
        /// The field ends at the end of data at the latest.
        /// </summary>
        public static string ToString(sbyte[] data, int index, int length)
        {
            int end = System.Math.Min(index + System.Math.Max(length, 0), data.Length);
            int n = 0;
            while (index + n < end && data[index + n] != 0)
            {
                n++;
            }
            byte[] bytes = new byte[n];
            System.Buffer.BlockCopy(data, index, bytes, 0, n);
            return Encoding().GetString(bytes);
        }

        private static System.Text.Encoding Encoding()
        {
            switch (codePage)
            {
                case CodePages.CODE_KOI8_AC_500: return System.Text.Encoding.GetEncoding(20866);
                case CodePages.CODE_DOS_AC_500: return System.Text.Encoding.GetEncoding(866);
                case CodePages.CODE_WINDOWS_AC_500: return System.Text.Encoding.GetEncoding(1251);
                default: return System.Text.Encoding.GetEncoding(1252);
            }
        }
    }
}
