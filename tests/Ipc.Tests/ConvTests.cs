/*
 * Tests Conv's packing of fields into a message's info block. Ints, shorts and floats are written
 * low byte first and read back. Strings are written into fixed-width fields that are padded or
 * cut, and are mapped through a code page chosen by station id. The code page is static state, so
 * the string test restores it in a finally block.
 */
using Conversion;
using Xunit;

namespace Ipc.Tests
{
    /// <summary>
    /// Conv packs message fields into the 128-byte info block of a mailslot message.
    /// </summary>
    [Collection("Conv code page")]
    public class ConvTests
    {
        [Fact]
        public void NumbersRoundTripThroughLowByteFirstLayout()
        {
            sbyte[] info = new sbyte[128];

            Conv.SetInt(info, 1, 0x01020304);
            // 0x01020304 is stored as 04 03 02 01, its lowest byte first.
            Assert.Equal(new sbyte[] { 4, 3, 2, 1 }, new[] { info[1], info[2], info[3], info[4] });
            Assert.Equal(0x01020304, Conv.ToInt(info, 1));
            Conv.SetInt(info, 5, -2);
            Assert.Equal(-2, Conv.ToInt(info, 5));

            Conv.SetShort(info, 12, -300);
            Assert.Equal((short)-300, Conv.ToShort(info, 12));
            // The int at 5 is checked again after the short write at 12, to show that the short
            // leaves bytes 5 to 8 alone.
            Assert.Equal(-2, Conv.ToInt(info, 5));

            Conv.SetFloat(info, 65, -12.375f);
            // −12.375 is the IEEE single 0xC1460000, so low byte first it is stored as 00 00 46
            // C1.
            Assert.Equal(new sbyte[] { 0, 0, 0x46, unchecked((sbyte)0xC1) }, new[] { info[65], info[66], info[67], info[68] });
            Assert.Equal(-12.375f, Conv.ToFloat(info, 65));
            // Offset 124 uses the last four bytes of the 128-byte block, 124 to 127.
            Conv.SetFloat(info, 124, 1e-7f);
            Assert.Equal(1e-7f, Conv.ToFloat(info, 124));
        }

        [Fact]
        public void StringsFillTheirFieldAndFollowTheStationCodePage()
        {
            sbyte[] info = new sbyte[128];
            // The 0x55 fill shows which bytes a write changes.
            for (int i = 0; i < info.Length; i++) info[i] = 0x55;

            Conv.SetCodePage(0, 0);
            Conv.SetString(info, 21, 10, "bar");
            Assert.Equal("bar", Conv.ToString(info, 21, 10));
            // A 10-byte field from 21 ends at byte 30; that byte is zeroed, and byte 31, outside
            // the field, keeps its fill.
            Assert.Equal(0, info[30]);
            Assert.Equal(0x55, info[31]);

            // Text longer than the field is cut to its width.
            Conv.SetString(info, 2, 4, "toolong");
            Assert.Equal("tool", Conv.ToString(info, 2, 4));
            // With no zero byte, reading stops at the end of the array, even though 10 bytes were
            // asked for.
            Assert.Equal("ab", Conv.ToString(new sbyte[] { 0x61, 0x62 }, 0, 10));

            // A character the code page lacks comes back as '?', which the position id check reads.
            sbyte[] id = new sbyte[3];
            Conv.SetString(id, 0, 3, "A\u0416B");
            Assert.Equal("A?B", Conv.ToString(id, 0, 3));

            try
            {
                // ML-R station (10050000) told Windows: Windows-1251.
                Conv.SetCodePage(10050000, 0);
                Conv.SetString(id, 0, 3, "\u0416\u0436x");
                Assert.Equal(new sbyte[] { unchecked((sbyte)0xC6), unchecked((sbyte)0xE6), 0x78 }, id);
                Assert.Equal("\u0416\u0436x", Conv.ToString(id, 0, 3));

                // Told KOI8 (1): the same letter has another byte.
                Conv.SetCodePage(10050000, 1);
                Conv.SetString(id, 0, 1, "\u0416");
                Assert.Equal(unchecked((sbyte)0xF6), id[0]);

                // An id outside the stations' range ignores the code page.
                Conv.SetCodePage(20000000, 1);
                Conv.SetString(id, 0, 1, "\u0416");
                Assert.Equal((sbyte)'?', id[0]);
            }
            finally
            {
                // Restores code page 0 so that later tests see no station code page, even if an
                // assertion failed.
                Conv.SetCodePage(0, 0);
            }
        }
    }
}
