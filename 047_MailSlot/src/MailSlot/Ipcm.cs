/*
 * Holds a managed copy of a t_ipcm message. Set copies the fields and the 128-byte info block from
 * the unmanaged struct, and Clear resets every field to empty values with a fresh zeroed info
 * array.
 */
namespace MailSlot
{
      public  class Ipcm
      {
            public string snname;//имя станции получателя
            public short sprkey;	//<--2
            public short mid;	    //<--2
            public int refno;     //<--4
            public sbyte[] info;  //<--128 информационная часть
            public sbyte bcc;		//<--1

            public unsafe Ipcm(t_ipcm* ibcm)
            {
                Set(ibcm);
            }
            
            public Ipcm()
            {
                Clear();
            }
            public unsafe void Set(t_ipcm *ibcm)
            {
                // Builds the name from the snname pointer, reading up to its terminating zero.
                snname = new string(ibcm->snname);
                sprkey = ibcm->sprkey;
                mid = ibcm->mid;
                refno = ibcm->refno;
                info = new sbyte[128];
                bcc = ibcm->bcc;
                // Copies exactly 128 elements, so info never varies in size.
                for (int i = 0; i < 128; i++)
                {
                    info[i] = ibcm->info[i];
                }
            }
            public void Clear()
            {
                snname = "";
                sprkey = 0;
                mid = 0;
                refno = 0;
                info = new sbyte[128];
                bcc = 0;
            }
      }
}
