/*
 * Builds the Memobus write commands for words and for bits. Each command keeps a start address, a
 * count and its values, and GetArgs lays them out big-endian after the function codes set in the
 * constructor. After a reply arrives, GetWriteInfo uses MemobusWriteReply to read back the start
 * address and count the device confirmed.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;

namespace Ralvero.Common.Device
{
    /// <summary>Writes words to MW (SFC 0x0B): start address, count, then each word big-endian.</summary>
    internal class WriteRegistersCommand : MemobusCmdBase
    {
        public UInt16 Addr { get; set; }
        public UInt16 Num { get; private set; }
        List<short> Values { get; } = new List<short>();

        public WriteRegistersCommand()
        {
            MFC = 0x20;
            SFC = 0x0B;
        }

        public void SetValues(List<short> values)
        {
            Values.Initialize(values);
            // Num is taken from the list count, so it always matches the values GetArgs sends.
            Num = (ushort)values.Count;
        }

        public override List<byte> GetArgs()
        {
            var bytes = new List<byte>();
            bytes.AddRange(MemobusConverter.Be16From(Addr));
            bytes.AddRange(MemobusConverter.Be16From(Num));
            // The cast keeps the bit pattern of negative words: -1 is sent as 0xFFFF.
            foreach (var v in Values) { bytes.AddRange(MemobusConverter.Be16From((ushort)v)); }
            return bytes;
        }

        /// <summary>The start address and count the reply confirms.</summary>
        public void GetWriteInfo(out ushort addr, out ushort num) => MemobusWriteReply.Get(this, Addr, Num, out addr, out num);
    }

    /// <summary>Writes bits to MB (SFC 0x0F): start address, count, then the bits packed LSB first.</summary>
    internal class WriteCoilsCommand : MemobusCmdBase
    {
        public UInt16 Addr { get; set; }
        public UInt16 Num { get; private set; }
        List<bool> Values { get; } = new List<bool>();

        public WriteCoilsCommand()
        {
            MFC = 0x20;
            SFC = 0x0F;
        }

        public void SetValues(List<bool> values)
        {
            Values.Initialize(values);
            // The count is the number of bits, not the number of packed bytes.
            Num = (ushort)values.Count;
        }

        public override List<byte> GetArgs()
        {
            var bytes = new List<byte>();
            bytes.AddRange(MemobusConverter.Be16From(Addr));
            bytes.AddRange(MemobusConverter.Be16From(Num));
            bytes.AddRange(MemobusConverter.BitsToBytes(Values, true));
            return bytes;
        }

        public void GetWriteInfo(out ushort addr, out ushort num) => MemobusWriteReply.Get(this, Addr, Num, out addr, out num);
    }

    /// <summary>
    /// Reads write replies for both command classes, which share the same four-byte reply layout.
    /// </summary>
    static class MemobusWriteReply
    {
        /// <summary>A write reply holds the start address and the count, both big-endian.</summary>
        public static void Get(MemobusCmdBase cmd, ushort reqAddr, ushort reqNum, out ushort addr, out ushort num)
        {
            // In debug mode no reply exists, so the requested address and count are echoed back as
            // if the device had confirmed them.
            if (cmd.IsDebug)
            {
                addr = reqAddr;
                num = reqNum;
                return;
            }
            // A reply shorter than four bytes cannot hold both fields, so the method throws
            // instead of reading past the end.
            if (cmd.Results.Count < 4)
            {
                throw Exceptions.Plc($"読み出しデータの長さが不正です。Request:4,Result:{cmd.Results.Count}");
            }
            // The first two bytes give the start address and the next two give the count.
            addr = MemobusConverter.UInt16FromBe16(cmd.Results.Take(2));
            num = MemobusConverter.UInt16FromBe16(cmd.Results.Skip(2).Take(2));
        }
    }
}
