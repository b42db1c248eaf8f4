/*
 * Converts between bytes and upper-case hex text or big-endian integers, plus a few list, queue
 * and string helpers.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;

namespace Ralvero.Common.Data
{
    public static class BytesMixIn
    {
        /// <summary>"0A1B..." (upper-case hex, no separators)</summary>
        public static string ToHexStr(this IEnumerable<byte> bytes) => string.Concat(bytes.Select(x => x.ToString("X2")));

        /// <summary>"0A1B..." to bytes (spaces allowed)</summary>
        public static List<byte> HexStrToBytes(this string str)
        {
            // Spaces are dropped first, so "0A 1B" equals "0A1B". The loop needs two digits per
            // byte, so an odd last digit is skipped ("ABC" gives one byte, 0xAB), and a pair that
            // is not hex makes byte.Parse throw.
            var s = str.Replace(" ", "");
            var ret = new List<byte>();
            for (int i = 0; i + 1 < s.Length; i += 2)
            {
                ret.Add(byte.Parse(s.Substring(i, 2), NumberStyles.HexNumber, CultureInfo.InvariantCulture));
            }
            return ret;
        }

        /// <summary>Big-endian bytes of the value ("BE from"): 1 byte for a byte, 2 for 16 bits, 4 for 32 bits.</summary>
        public static List<byte> BeFrom(this byte value) => new List<byte> { value };

        public static List<byte> BeFrom(this ushort value) => new List<byte> { (byte)(value >> 8), (byte)value };

        /// <summary>
        /// The cast keeps the bit pattern, so -2 becomes 0xFFFE and gives {0xFF, 0xFE}.
        /// </summary>
        public static List<byte> BeFrom(this short value) => ((ushort)value).BeFrom();

        public static List<byte> BeFrom(this uint value) => value.Be32From();

        public static List<byte> BeFrom(this int value) => ((uint)value).Be32From();

        /// <summary>2 bytes big-endian to Int16</summary>
        public static short Int16FromBe16(this IEnumerable<byte> bytes)
        {
            var a = bytes.Take(2).ToArray();
            // Fewer than two bytes makes a[1] throw, and bytes past the second are ignored. {0xFF,
            // 0xFE} gives -2.
            return (short)(a[0] << 8 | a[1]);
        }

        /// <summary>
        /// Casting the signed result back keeps the bits, so {0xFF, 0xFE} gives 65534.
        /// </summary>
        public static ushort UInt16FromBe16(this IEnumerable<byte> bytes) => (ushort)bytes.Int16FromBe16();

        /// <summary>4 bytes big-endian to UInt32</summary>
        public static uint UInt32FromBe32(this IEnumerable<byte> bytes)
        {
            var a = bytes.Take(4).ToArray();
            // For a first byte of 0x80 or more the shifted int is negative, but the uint cast
            // keeps the bits: {0x80, 0, 0, 1} gives 0x80000001.
            return (uint)(a[0] << 24 | a[1] << 16 | a[2] << 8 | a[3]);
        }

        /// <summary>UInt32 to 4 bytes big-endian</summary>
        public static List<byte> Be32From(this uint value)
            => new List<byte> { (byte)(value >> 24), (byte)(value >> 16), (byte)(value >> 8), (byte)value };

        public static void EnqueueRange<T>(this Queue<T> queue, IEnumerable<T> items)
        {
            foreach (var item in items) { queue.Enqueue(item); }
        }

        /// <summary>"1" or "0"</summary>
        public static string To01Str(this bool value) => value ? "1" : "0";

        /// <summary>
        /// Text that is not a whole number within short range gives 0, the same result as "0".
        /// </summary>
        public static short ToShort(this string str)
            => short.TryParse(str, NumberStyles.Integer, CultureInfo.InvariantCulture, out var v) ? v : (short)0;

        /// <summary>Replaces the list's items by the given ones.</summary>
        public static void Initialize<T>(this List<T> list, IEnumerable<T> items)
        {
            // Copied before Clear, so items may be a query over this same list; clearing first
            // would empty that query.
            var src = items.ToList();
            list.Clear();
            list.AddRange(src);
        }
    }
}
