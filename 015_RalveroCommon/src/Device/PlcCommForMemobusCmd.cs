/*
 * Defines the MEMOBUS request objects that PlcCommForMemobus sends. Each command fixes its MFC and
 * SFC in the constructor, supplies its request bytes through GetArgs and, after the exchange,
 * decodes the reply bytes that Recv appended to Results. The four read commands send a big-endian
 * start address followed by a big-endian count. Bit reads expect one byte per eight bits, rounded
 * up, and word reads expect two bytes per word. In debug mode both replace Results with zeros of
 * the expected length so the length check passes.
 */
using Ralvero.Common.Data;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.Common.Device
{
    /// <summary>
    /// MEMOBUSのコマンドとデータの基本クラス
    /// </summary>
    internal abstract class MemobusCmdBase
    {
        /// <summary>
        /// The caller copies this from the client. When it is set, the decode methods fabricate
        /// zero data instead of using the received bytes.
        /// </summary>
        public bool IsDebug { get; set; }      // デバッグ中

        public byte MFC { get; protected set; }   // MFC:メインコマンドコード(32:MEMOBUS)
        public byte SFC { get; protected set; }   // SFC:サブコマンドコード

        /// <summary>リクエストに連続する修飾データ</summary>
        public List<byte> Args { get; protected set; } = new List<byte>();

        /// <summary>レスポンスに連続するレスポンスデータ</summary>
        public List<byte> Results { get; protected set; } = new List<byte>();

        /// <summary>コマンド通信する際に先行するバイト列</summary>
        public abstract List<byte> GetArgs();

        /// <summary>データ長に加算するバイト数</summary>
        public virtual int GetAddLength()
        {
            // Send adds this to the frame Length on top of AllLength - 2; the read commands keep
            // the default of 0.
            return 0;
        }
    }

    /// <summary>
    /// MEMOBUSのコマンド「IB(ビット)メモリ読み込み」(MFC:20 SFC:02)
    /// </summary>
    internal class ReadInputBitsCommand : MemobusCmdBase
    {
        public UInt16 Addr { get; set; }       // 先頭アドレス
        public UInt16 Num { get; set; }        // 個数

        public ReadInputBitsCommand()
        {
            MFC = 0x20;
            SFC = 0x02;
        }

        public override List<byte> GetArgs()
        {
            var bytes = new List<byte>();
            // The address comes first, then the count, each as two big-endian bytes: Addr 0x0100
            // and Num 10 give 01 00 00 0A.
            bytes.AddRange(MemobusConverter.Be16From(Addr));
            bytes.AddRange(MemobusConverter.Be16From(Num));
            return bytes;
        }

        public List<bool> GetValuesBit()
        {
            // This is the number of bytes needed for Num bits, rounded up: Num 10 gives (10 + 7) /
            // 8 = 2, Num 8 gives 1 and Num 0 gives 0.
            int count = (Num + 7) / 8;
            if (IsDebug)
            {
                Results.Clear();
                Results.AddRange(Enumerable.Repeat((byte)0, count));
            }
            if (Results.Count != count)
            {
                throw Exceptions.Plc($"読み出しデータの長さが不正です。Request:{Num},Result:{Results.Count}");
            }
            // Only the first Num bits are returned, taken LSB first, so padding bits in the last
            // byte are dropped.
            return MemobusConverter.BitsFromBytes(Results, Num, true);
        }

    }

    /// <summary>
    /// MEMOBUSのコマンド「MB(ビット)メモリ読み取り」(MFC:20 SFC:01)
    /// </summary>
    internal class ReadCoilsCommand : MemobusCmdBase
    {
        public UInt16 Addr { get; set; }       // 先頭アドレス
        public UInt16 Num { get; set; }        // 個数

        /// <summary>
        /// Uses the same request layout and decoding as ReadInputBitsCommand; only the SFC differs.
        /// </summary>
        public ReadCoilsCommand()
        {
            MFC = 0x20;
            SFC = 0x01;
        }

        public override List<byte> GetArgs()
        {
            var bytes = new List<byte>();
            bytes.AddRange(MemobusConverter.Be16From(Addr));
            bytes.AddRange(MemobusConverter.Be16From(Num));
            return bytes;
        }

        public List<bool> GetValuesBit()
        {
            int count = (Num + 7) / 8;
            if (IsDebug)
            {
                Results.Clear();
                Results.AddRange(Enumerable.Repeat((byte)0, count));
            }
            if (Results.Count != count)
            {
                throw Exceptions.Plc($"読み出しデータの長さが不正です。Request:{Num},Result:{Results.Count}");
            }
            return MemobusConverter.BitsFromBytes(Results, Num, true);
        }

    }

    /// <summary>
    /// MEMOBUSのコマンド「MW(ワード)メモリ読み込み」(MFC:20 SFC:03)
    /// </summary>
    internal class ReadHoldingRegistersCommand : MemobusCmdBase
    {
        public UInt16 Addr { get; set; }       // 先頭アドレス
        public UInt16 Num { get; set; }        // 個数

        public ReadHoldingRegistersCommand()
        {
            MFC = 0x20;
            SFC = 0x03;
        }

        public override List<byte> GetArgs()
        {
            var bytes = new List<byte>();
            bytes.AddRange(MemobusConverter.Be16From(Addr));
            bytes.AddRange(MemobusConverter.Be16From(Num));
            return bytes;
        }

        public List<short> GetValuesWord()
        {
            // Each word is two bytes, so Num 3 expects 6 bytes.
            int count = Num * 2;
            if (IsDebug)
            {
                Results.Clear();
                Results.AddRange(Enumerable.Repeat((byte)0, count));
            }
            var bytes = Results.ToList();
            if (bytes.Count != count)
            {
                throw Exceptions.Plc($"読み出しデータの長さが不正です。Request:{count},Result:{bytes.Count}");
            }
            // Bytes are grouped in pairs by index / 2, and each pair is read big-endian: 12 34
            // gives 4660 and FF FE gives -2.
            return bytes.Select((v, i) => new { v, i }).GroupBy(x => x.i / 2)
                .Select(g => g.Select(x => x.v)).ToList().Select(x => MemobusConverter.Int16FromBe16(x)).ToList();
        }

    }

    /// <summary>
    /// MEMOBUSのコマンド「IW(ワード)メモリ読み込み」(MFC:20 SFC:04)
    /// </summary>
    internal class ReadInputRegistersCommand : MemobusCmdBase
    {
        public UInt16 Addr { get; set; }       // 先頭アドレス
        public UInt16 Num { get; set; }        // 個数

        /// <summary>
        /// Uses the same layout and decoding as ReadHoldingRegistersCommand, except that Results is
        /// checked directly instead of through a copy. Only the SFC differs.
        /// </summary>
        public ReadInputRegistersCommand()
        {
            MFC = 0x20;
            SFC = 0x04;
        }

        public override List<byte> GetArgs()
        {
            var bytes = new List<byte>();
            bytes.AddRange(MemobusConverter.Be16From(Addr));
            bytes.AddRange(MemobusConverter.Be16From(Num));
            return bytes;
        }

        public List<short> GetValuesWord()
        {
            int count = Num * 2;
            if (IsDebug)
            {
                Results.Clear();
                Results.AddRange(Enumerable.Repeat((byte)0, count));
            }
            if (Results.Count != count)
            {
                throw Exceptions.Plc($"読み出しデータの長さが不正です。Request:{count},Result:{Results.Count}");
            }
            return Results.Select((v, i) => new { v, i }).GroupBy(x => x.i / 2)
                .Select(g => g.Select(x => x.v)).ToList().Select(x => MemobusConverter.Int16FromBe16(x)).ToList();
        }

    }
}
