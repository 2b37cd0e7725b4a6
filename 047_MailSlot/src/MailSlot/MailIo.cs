/*
 * Exchanges fixed-size t_ipcm messages over Windows mailslots through kernel32: messages are read
 * from a receive handle and written to a send handle, each guarded by an XOR checksum from
 * Checksum. EncodePath and delete bracket every native call that needs an unmanaged ANSI path. The
 * send handle is opened on first use and kept in SendHandle. Separately, driver DLLs next to the
 * program are loaded as data files, and their string tables are parsed into calibrator ids and
 * names.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;

namespace MailSlot
{
    /// <summary>
    /// Чтение и запись сообщений через слоты Windows (kernel32), перечень портов и данные
    /// драйверов калибраторов (строковые ресурсы bmxdrv*.dll). Слоты есть только в Windows.
    /// </summary>
    public partial class Mail
    {
        /// <summary>
        /// SetLastError = true keeps the Win32 error code available to Marshal.GetLastWin32Error
        /// after a failing call.
        /// </summary>
        [DllImport("kernel32.dll", SetLastError = true)]
        static extern unsafe void* CreateMailslotA(sbyte* lpName, uint nMaxMessageSize, uint lReadTimeout, nint lpSecurityAttributes);

        [DllImport("kernel32.dll", SetLastError = true)]
        static extern unsafe int GetMailslotInfo(void* hMailslot, uint* lpMaxMessageSize, nint lpNextSize, uint* lpMessageCount, uint* lpReadTimeout);

        [DllImport("kernel32.dll", SetLastError = true)]
        static extern unsafe void* CreateFileA(sbyte* lpFileName, uint dwDesiredAccess, uint dwShareMode, nint lpSecurityAttributes, uint dwCreationDisposition, uint dwFlagsAndAttributes, nint hTemplateFile);

        [DllImport("kernel32.dll", SetLastError = true)]
        static extern unsafe int ReadFile(void* hFile, void* lpBuffer, uint nNumberOfBytesToRead, uint* lpNumberOfBytesRead, nint lpOverlapped);

        [DllImport("kernel32.dll", SetLastError = true)]
        static extern unsafe int WriteFile(void* hFile, void* lpBuffer, uint nNumberOfBytesToWrite, uint* lpNumberOfBytesWritten, nint lpOverlapped);

        [DllImport("kernel32.dll", SetLastError = true)]
        static extern unsafe int CloseHandle(void* hObject);

        [DllImport("kernel32.dll", SetLastError = true, CharSet = CharSet.Unicode)]
        static extern IntPtr LoadLibraryExW(string lpLibFileName, IntPtr hFile, uint dwFlags);

        [DllImport("kernel32.dll")]
        static extern int FreeLibrary(IntPtr hLibModule);

        [DllImport("user32.dll", CharSet = CharSet.Unicode)]
        static extern int LoadStringW(IntPtr hInstance, uint uID, System.Text.StringBuilder lpBuffer, int cchBufferMax);

        const uint GENERIC_WRITE = 0x40000000;
        const uint FILE_SHARE_READ = 0x00000001;
        const uint OPEN_EXISTING = 3;
        const uint FILE_ATTRIBUTE_NORMAL = 0x80;
        /// <summary>
        /// Maps the DLL as data for resource access, so none of its code runs.
        /// </summary>
        const uint LOAD_LIBRARY_AS_DATAFILE = 0x00000002;

        /// <summary>
        /// Путь в строку ANSI с нулём в конце; освобождается через delete.
        /// </summary>
        static unsafe sbyte* EncodePath(string path)
        {
            try
            {
                // The path is converted with the system ANSI code page. An OutOfMemoryException
                // becomes null, so callers can report MEMORY_ERROR instead of throwing.
                return (sbyte*)Marshal.StringToHGlobalAnsi(path);
            }
            catch (OutOfMemoryException)
            {
                return null;
            }
        }

        static unsafe void delete(sbyte* chars)
        {
            // Only pointers from EncodePath may be passed here, since they come from the HGlobal
            // allocator.
            Marshal.FreeHGlobal((IntPtr)chars);
        }

        /// <summary>
        /// Число сообщений в слоте приёма; 0 и при ошибке.
        /// </summary>
        public unsafe int MessagesInReceiveBuffer()
        {
            uint count, size;
            // The pointer overload fills count and size. Only count is used, and an error is
            // folded into 0, so an empty slot and a failed query look the same.
            return MessagesInReceiveBuffer(&count, &size) == ErrorId.OK ? (int)count : 0;
        }

        /// <summary>
        /// Читает следующее сообщение в msg. Сообщение с неверной контрольной суммой всё же
        /// копируется в msg, чтобы на него можно было ответить по refno.
        /// </summary>
        public unsafe ErrorId GetMailSlotMessage(Ipcm msg)
        {
            uint count, size, read;
            ErrorId err = MessagesInReceiveBuffer(&count, &size);
            if (err != ErrorId.OK)
            {
                return err;
            }
            if (count == 0)
            {
                return ErrorId.NO_MORE_MESSAGES;
            }
            // The stack buffer is sized from the size the overload reported and is released when
            // the method returns.
            byte* buffer = stackalloc byte[(int)size];
            if (0 == ReadFile(ReceiveHandle, buffer, size, &read, 0))
            {
                return ErrorId.READ_ERROR;
            }
            // Only a message of exactly sizeof(t_ipcm) bytes is accepted; any other length gives
            // INVALID_DATA and leaves msg untouched.
            if (read != sizeof(t_ipcm))
            {
                return ErrorId.INVALID_DATA;
            }
            t_ipcm* ibcm = (t_ipcm*)buffer;
            msg.Set(ibcm);
            return ibcm->bcc == Checksum(ibcm) ? ErrorId.OK : ErrorId.CHECKSUM_ERROR;
        }

        /// <summary>
        /// Отправляет msg в слот отправки; слот открывается при первой отправке.
        /// </summary>
        public unsafe ErrorId SendMailSlotMesssage(Ipcm msg)
        {
            // SendHandle stays null until the first send succeeds in opening the slot.
            if (SendHandle == null)
            {
                sbyte* chars = EncodePath(SendPath);
                if (chars == null)
                {
                    return ErrorId.MEMORY_ERROR;
                }
                SendHandle = CreateFileA(chars, GENERIC_WRITE, FILE_SHARE_READ, 0, OPEN_EXISTING, FILE_ATTRIBUTE_NORMAL, 0);
                delete(chars);
                // (void*)-1 is INVALID_HANDLE_VALUE, which CreateFileA returns on failure.
                // Resetting it to null makes the next send retry the open instead of writing to an
                // invalid handle.
                if (SendHandle == (void*)-1)
                {
                    SendHandle = (void*)0;
                    return ErrorId.INVALID_HANDLE;
                }
            }
            t_ipcm ibcm;
            byte[] name = System.Text.Encoding.Default.GetBytes(msg.snname ?? "");
            // Fills 33 bytes: at most 32 name bytes, then zeros, so index 32 is always 0. A
            // 40-byte name keeps only its first 32 bytes.
            for (int i = 0; i < 33; i++)
            {
                ibcm.snname[i] = i < name.Length && i < 32 ? (sbyte)name[i] : (sbyte)0;
            }
            ibcm.sprkey = msg.sprkey;
            ibcm.mid = msg.mid;
            ibcm.refno = msg.refno;
            // info is copied element by element over its 128 entries.
            for (int i = 0; i < 128; i++)
            {
                ibcm.info[i] = msg.info[i];
            }
            // The checksum is computed after every other field is set, and it is stored back into
            // msg so the caller sees the value that was sent.
            ibcm.bcc = msg.bcc = Checksum(&ibcm);
            uint written;
            // A short write counts as a failure, just like a failed call.
            if (0 == WriteFile(SendHandle, &ibcm, (uint)sizeof(t_ipcm), &written, 0) || written != sizeof(t_ipcm))
            {
                return ErrorId.WRITE_ERROR;
            }
            return ErrorId.OK;
        }

        static unsafe sbyte Checksum(t_ipcm* ibcm)
        {
            sbyte* bytes = (sbyte*)ibcm;
            sbyte bcc = 0;
            // XORs every byte of the struct except the last: for bytes 0x01, 0x03 and 0x04 the
            // result is 0x06.
            for (int i = 0; i < sizeof(t_ipcm) - 1; i++)
            {
                bcc ^= bytes[i];
            }
            return bcc;
        }

        /// <summary>
        /// Имена последовательных портов системы.
        /// </summary>
        public static string[] EnumSerialPorts()
        {
            // The names come from the system and are in no guaranteed order.
            return System.IO.Ports.SerialPort.GetPortNames();
        }

        /// <summary>
        /// Строки из строковой таблицы ресурсов библиотеки драйвера; null, если её не загрузить.
        /// </summary>
        public static string[] LoadResStrings(string file)
        {
            // A file that cannot be loaded gives null instead of an exception.
            IntPtr module = LoadLibraryExW(file, IntPtr.Zero, LOAD_LIBRARY_AS_DATAFILE);
            if (module == IntPtr.Zero)
            {
                return null;
            }
            try
            {
                List<string> strings = new List<string>();
                System.Text.StringBuilder buffer = new System.Text.StringBuilder(1024);
                // Строки лежат блоками по 16; поиск идёт до первого пустого блока.
                for (uint block = 0; block < 4096; block++)
                {
                    // An empty block 0 does not stop the scan, so a table whose first id is 16 or
                    // higher is still found. The bound of 4096 blocks covers 65536 ids, the whole
                    // 16-bit id range.
                    int found = 0;
                    for (uint id = block * 16; id < block * 16 + 16; id++)
                    {
                        // LoadStringW returns the number of characters copied, or 0 when the id
                        // has no string.
                        if (LoadStringW(module, id, buffer, buffer.Capacity) > 0)
                        {
                            strings.Add(buffer.ToString());
                            found++;
                        }
                    }
                    if (found == 0 && block > 0)
                    {
                        break;
                    }
                }
                return strings.ToArray();
            }
            finally
            {
                // The module is released even if reading the strings throws.
                FreeLibrary(module);
            }
        }

        /// <summary>
        /// Калибраторы, которые знают драйверы bmxdrv*.dll рядом с программой: в каждой строке
        /// ресурса идентификатор, пробел и имя. null, если драйверы ничего не дали.
        /// </summary>
        public static CalibratorData[] GetCalibratorData()
        {
            List<CalibratorData> list = new List<CalibratorData>();
            // Only bmxdrv*.dll files in the application's base directory are read, and a DLL that
            // fails to load is skipped.
            foreach (string file in Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "bmxdrv*.dll"))
            {
                string[] strings = LoadResStrings(file);
                if (strings == null)
                {
                    continue;
                }
                foreach (string s in strings)
                {
                    // A line "123 Pressure calibrator" gives id 123 and name "Pressure
                    // calibrator". Lines with no space, a leading space or a non-numeric first
                    // word are skipped.
                    int space = s.IndexOf(' ');
                    uint id;
                    if (space > 0 && uint.TryParse(s.Substring(0, space), out id))
                    {
                        list.Add(new CalibratorData(s.Substring(space + 1).Trim(), id));
                    }
                }
            }
            // An empty result is returned as null, not as an empty array.
            return list.Count == 0 ? null : list.ToArray();
        }
    }
}
