/*
 * A serializable CollectionBase of Device objects with a wrapping indexer, an Add that skips null,
 * and a ToString that writes one line per device.
 */
using System;
using System.Collections;
using System.Text;

namespace ValtaRa
{
    [Serializable]
    public class DevicesList : CollectionBase
    {
        public Device this[int indx]
        {
            get
            {
                if (Count <= 0)
                    return null;
                // The index wraps modulo Count, so 7 with three items gives 1. A negative index
                // leaves a negative remainder, which the inner list rejects.
                int index = indx % Count;
                return (Device)InnerList[index];
            }
        }


        public int Add(Device device)
        {
            return device != null ? InnerList.Add(device) : -1;
        }

        public override string ToString()
        {
            StringBuilder sb = new StringBuilder();
            foreach (Device d in this)
            {
                sb.Append(d);
                sb.Append("\n");
            }
            return sb.ToString();
        }
    }
}
