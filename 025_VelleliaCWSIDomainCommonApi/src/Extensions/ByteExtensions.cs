/*
 * Copies a range of a byte array into a new array, one byte at a time.
 */
namespace Vellelia.CWSI.Domain.CommonApi.Extensions
{
    public static class ByteExtensions
    {
        public static byte[] GetBytes (this byte[] byteArray, long start)
        {
            // The count runs to the end of the array, so a 10-byte array with start 4 yields
            // indices 4 through 9.
            return byteArray.GetBytes (start, byteArray.Length - start);
        }

        public static byte[] GetBytes (this byte[] byteArray, long start, long count)
        {
            var newByteArray = new byte[count];
            for (long i = 0; i < count; i++)
            {
                newByteArray[i] = byteArray[start + i];
            }
            return newByteArray;
        }
    }
}
