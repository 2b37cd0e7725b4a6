using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;

namespace MailSlot
{
    /// <summary>
    /// Класс предназначен для работы со слотами передачи сообщений
    /// </summary>
    public partial class Mail : IDisposable
    {
        /// <summary>
        /// Список кодов ошибок для функций работы с сообщениями
        /// </summary>
        public enum ErrorId
        {
            OK,               //ok
            NO_MORE_MESSAGES, //все сообщения прочитаны
            MEMORY_ERROR,     //ошибка выделения памяти
            INVALID_HANDLE,   //ошибка открытия слота
            INVALID_DATA,     //неверные данные
            CHECKSUM_ERROR,   //ошибка контрольной суммы
            WRITE_ERROR,      //ошибка записи в слот
            READ_ERROR        //ошибка чтения из слота
        };
        string SendPath;
        string ReceivePath;
        unsafe void* SendHandle;
        unsafe void* ReceiveHandle;

        /// <summary>
        /// Both outputs are zeroed first, so every error return leaves them at zero.
        /// </summary>
        unsafe ErrorId MessagesInReceiveBuffer(uint *msg_count,uint *message_size)
        {
            *message_size = 0;
            *msg_count = 0;
            // The receive slot is created lazily, on the first query.
            if(ReceiveHandle == null)
            {
                sbyte* chars = EncodePath(ReceivePath);
                if (chars == null)
                {
                    return ErrorId.MEMORY_ERROR;
                }
                // Per the Win32 signature, 170 is the maximum message size and 100 the read
                // timeout in milliseconds.
                ReceiveHandle = CreateMailslotA(chars, 170, 100, 0);
                delete(chars);
                // -1 is INVALID_HANDLE_VALUE. It is reset to zero so the next call retries
                // creation and CloseHandles never passes it on.
                if (ReceiveHandle == (void*)-1)
                {
                    ReceiveHandle = (void*)0;
                    return ErrorId.INVALID_HANDLE;
                }
            }
            // Zero means failure. The handle is kept open, so later calls reuse it.
            if(0 == GetMailslotInfo(ReceiveHandle,message_size,0,msg_count,null))
            {
                *message_size = 0;
                *msg_count = 0;
                return ErrorId.INVALID_HANDLE;
            }
            return ErrorId.OK;
        }

        /// <summary>
        /// Конструктор класса
        /// </summary>
        /// <param name="SendSlot">Пусть к слоту для отправки</param>
        /// <param name="ReceiveSlot">Путь к слоту для приема</param>
        public unsafe Mail(string SendSlot,string ReceiveSlot)
        {
            // Zero marks a handle as not open.
            SendHandle = (void*)0;
            ReceiveHandle = (void*)0;
            SendPath = SendSlot;
            ReceivePath = ReceiveSlot;
        }

        void Destroy()
        {
            CloseHandles();
        }

        unsafe void CloseHandles()
        {
            if (SendHandle != null)
            {
                CloseHandle(SendHandle);
                // Zeroing after closing lets CloseHandles run repeatedly without closing a handle
                // twice.
                SendHandle = (void*)0;
            }
            if (ReceiveHandle != null)
            {
                CloseHandle(ReceiveHandle);
                ReceiveHandle = (void*)0;
            }
        }

        /// <summary>
        /// Пустая процедура
        /// </summary>
        /// <returns></returns>
        [return: MarshalAs(UnmanagedType.U1)]
        public static bool Initialize()
        {
            return true;
        }
        /// <summary>
        /// Пустая процедура
        /// </summary>
        /// <returns></returns>
        [return: MarshalAs(UnmanagedType.U1)]
        public static bool Terminate()
        {
            return true;
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)]bool disposing)
        {
            // Both paths release the native handles.
            if (disposing)
            {
                CloseHandles();
                return;
            }
            CloseHandles();
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
