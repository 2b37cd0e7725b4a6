using System.Runtime.InteropServices;

namespace MailSlot
{
    /// <summary>
    /// Native layout of one mailslot message, packed: 33 + 2 + 2 + 4 + 128 + 1 = 170 bytes, the
    /// maximum message size the receive slot is created with.
    /// </summary>
    [StructLayout(LayoutKind.Sequential, Pack = 1)]
    public unsafe struct t_ipcm
    {
        public fixed sbyte snname[33]; //имя станции получателя, с нулём в конце
        public short sprkey;
        public short mid;
        public int refno;
        public fixed sbyte info[128];
        public sbyte bcc;             //контрольная сумма: XOR всех предыдущих байтов
    }
}
