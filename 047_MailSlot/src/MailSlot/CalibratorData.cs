/*
 * Pairs a slot name with its numeric identifier, both set by the constructor.
 */
namespace MailSlot
{
    public class CalibratorData
    {
        public string Name; //Имя слота
        public uint Identifier; //Идентификатор слота
        public CalibratorData(string n, uint i)
        {
            Name = n;
            Identifier = i;
        }
    }
}
