/*
 * Provides the byte-level pieces that PlcCommForMemobus assembles into a datagram and parses out
 * of one. MemobusConverter converts 16-bit values and bit lists, MemobusHeader is the fixed
 * 12-byte header, and MemobusFrame is the MEMOBUS part that follows it. Header and frame both
 * serialize with ToBytes in field order and parse with FromBytes, which works on a copy and pops
 * fields from the front. The header and frame lengths are little-endian, while the addresses,
 * counts and register values the commands carry are big-endian.
 */
using Ralvero.Common.Data;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace Ralvero.Common.Device
{
    /// <summary>
    /// 外付け通信(UDP)のデータ変換
    /// </summary>
    internal static class MemobusConverter
    {
        //  UInt16←リトルエンディアン16bitフレーム
        public static UInt16 UInt16FromLe16(IEnumerable<byte> bytes)
        {
            // BitConverter uses host byte order, so on a little-endian host this reads bytes[0] as
            // the low byte.
            return BitConverter.ToUInt16(bytes.ToArray(), 0);
        }

        //  Int16←リトルエンディアン16bitフレーム
        public static Int16 Int16FromLe16(IEnumerable<byte> bytes)
        {
            return BitConverter.ToInt16(bytes.ToArray(), 0);
        }

        // Int←ビッグエンディアン16bitフレーム
        public static Int16 Int16FromBe16(IEnumerable<byte> bytes)
        {
            // Reversing before the conversion reads the pair high byte first on a little-endian
            // host, so 12 34 gives 0x1234.
            return BitConverter.ToInt16(bytes.Reverse().ToArray(), 0);
        }

        //  リトルエンディアン16bitフレーム←Int
        public static List<byte> Le16From(UInt16 value)
        {
            return BitConverter.GetBytes(value).ToList();
        }

        // UInt16←ビッグエンディアン16bitフレーム
        public static UInt16 UInt16FromBe16(IEnumerable<byte> bytes)
        {
            return BitConverter.ToUInt16(bytes.Reverse().ToArray(), 0);
        }

        //  ビッグエンディアン16bitフレーム←UInt16
        public static List<byte> Be16From(UInt16 value)
        {
            // Reverses the host-order bytes, so on a little-endian host 0x1234 becomes 12 34.
            return BitConverter.GetBytes(value).Reverse().ToList();
        }

        // バイト列→ビット列（lsbFirst=trueの場合、各バイトの最下位ビットから順に並べる）
        public static List<bool> BitsFromBytes(List<byte> bytes, int bitCount, bool lsbFirst = true)
        {
            var ret = new List<bool>();
            // The loop index counts bits, not bytes: bit i comes from byte i / 8 at position i %
            // 8. With bitCount 10, bits 0–7 come from byte 0 and bits 8–9 from bits 0 and 1 of
            // byte 1. bytes must hold at least (bitCount + 7) / 8 entries, or the indexer throws.
            for (int byteIndex = 0; byteIndex < bitCount; ++byteIndex)
            {
                int index = byteIndex / 8;
                int bit = byteIndex % 8;
                byte b = bytes[index];
                bool value = lsbFirst ? (((b >> bit) & 0x01) != 0) : (((b >> (7 - bit)) & 0x01) != 0);
                ret.Add(value);
            }
            return ret;
        }

        // ビット列→バイト列（lsbFirst=trueの場合、各バイトの最下位ビットから順に格納）
        public static List<byte> BitsToBytes(List<bool> bools, bool lsbFirst = true)
        {
            // Starts from zeroed bytes and only ORs in set bits, so unused bits of the last byte
            // stay 0. For example, true, false, true gives 0x05 LSB first or 0xA0 MSB first.
            var ret = new List<byte>(new byte[(bools.Count + 7) / 8]);
            for (int boolIndex = 0; boolIndex < bools.Count; ++boolIndex)
            {
                int index = boolIndex / 8;
                int bit = boolIndex % 8;
                if (bools[boolIndex])
                {
                    byte value = lsbFirst ? (byte)(0x01 << bit) : (byte)(0x01 << (7 - bit));
                    ret[index] |= value;
                }
            }
            return ret;
        }
    }
    /// <summary>
    /// 外付け通信(UDP)のヘッダ
    /// </summary>
    internal class MemobusHeader
    {
        public const int HeaderLen = 12;   // ヘッダ長

        public byte CmdType { get; set; }        // コマンドタイプ(送信0x11/受信0x19)
        public byte SerialNum { get; set; }      // シリアル番号
        public byte DstCh { get; set; }          // 相手局CH
        public byte SrcCh { get; set; }          // 自局CH
        /// <summary>
        /// The reserved fields are always zero when sent, and their received contents are
        /// discarded. Their Count fixes the 2-byte and 4-byte gaps in the layout.
        /// </summary>
        public List<byte> Reserved1 { get { return new List<byte> { 0, 0 }; } }   // 予備(2byte)
        public UInt16 Length { get; set; }        // ヘッダを含む全データ長(リトルエンディアン)
        public List<byte> Reserved2 { get { return new List<byte> { 0, 0, 0, 0 }; } }   // 予備(4byte)

        // バイト配列に変換する。
        public List<byte> ToBytes()
        {
            // The layout is type, serial, destination channel, source channel, 2 reserved bytes,
            // Length little-endian, then 4 reserved bytes, 12 bytes in total. A Length of 21 is
            // written as 15 00.
            var ret = new List<byte> { CmdType, SerialNum, DstCh, SrcCh };
            ret.AddRange(Reserved1);
            ret.AddRange(MemobusConverter.Le16From(Length));
            ret.AddRange(Reserved2);
            return ret;
        }

        // バイト配列から変換する。
        public void FromBytes(List<byte> bytes)
        {
            // Fields are taken off in the same order that ToBytes writes them.
            var x = bytes.ToList();  // 要素をPopするのでコピーする。
            CmdType = x.Pop();
            SerialNum = x.Pop();
            DstCh = x.Pop();
            SrcCh = x.Pop();
            x.PopRange(Reserved1.Count);
            Length = MemobusConverter.UInt16FromLe16(x.PopRange(2));
            x.PopRange(Reserved2.Count);
        }
    }

    internal class MemobusFrame
    {
        public UInt16 Length { get; set; }    // アプリケーションデータ長（Lengthフィールドより後ろの長さ）
        public byte MFC { get; set; }          // MFC:メインコマンドコード(32:MEMOBUS)
        public byte SFC { get; set; }          // SFC:サブコマンドコード
        public byte CpuNum { get; set; }       // CPUNum:上位4ビットにユニットID

        // バイト配列に変換する。
        public List<byte> ToBytes()
        {
            var ret = new List<byte>();
            ret.AddRange(MemobusConverter.Le16From(Length));
            ret.Add(MFC);
            ret.Add(SFC);
            ret.Add(CpuNum);
            ret.AddRange(Payload);
            return ret;
        }

        // バイト配列から変換する。
        public void FromBytes(List<byte> bytes)
        {
            var x = bytes.ToList();  // 要素をPopするのでコピーする。
            // Everything after the 5 fixed bytes becomes the Payload. The Payload is appended to
            // rather than replaced, and Recv parses into a new frame each time.
            Length = MemobusConverter.UInt16FromLe16(x.PopRange(2));
            MFC = x.Pop();
            SFC = x.Pop();
            CpuNum = x.Pop();
            Payload.AddRange(x);
        }

        /// <summary>Lengthフィールドを含む自身の全体サイズ。</summary>
        public UInt16 AllLength
        {
            get
            {
                // The 5 covers the 2-byte Length, MFC, SFC and CpuNum, so a 4-byte payload gives
                // 9.
                return (UInt16)(5 + Payload.Count);
            }
        }

        public List<byte> Payload { get; } = new List<byte>();
    }
}
