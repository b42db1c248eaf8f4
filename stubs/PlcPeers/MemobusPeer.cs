// Stand-in for a PLC that speaks extended MEMOBUS over UDP (what PlcCommForMemobus talks to).
// A request is a 12-byte header (0x11, serial, 0, 0, 0, 0, total length LE16, 0 x4) and a frame
// (length LE16, MFC 0x20, SFC, CPU, arguments); the reply has header type 0x19 and the same serial,
// and a frame with the same MFC and SFC, the CPU byte, then only the data:
//   01 read MB bits / 02 read IB bits: start BE16, count BE16 -> ceil(n/8) bytes, LSB first
//   03 read MW words / 04 read IW words: start BE16, count BE16 -> n words big-endian
//   0B write MW words: start, count, words -> start, count
//   0F write MB bits: start, count, packed bits -> start, count
// Errors answer SFC|0x80 and a code: 01 an unknown SFC, 02 an address past the memory,
// 03 a count of 0, too large, or not matching the data.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace PlcPeers
{
    public class MemobusPeer : IDisposable
    {
        public const int MemorySize = 65536;
        const int MaxWords = 2044;
        const int MaxBits = 2000 * 8;

        readonly UdpClient _Udp;
        readonly short[] _MW = new short[MemorySize];
        readonly short[] _IW = new short[MemorySize];
        readonly bool[] _MB = new bool[MemorySize];
        readonly bool[] _IB = new bool[MemorySize];
        volatile bool _Stop;

        public MemobusPeer(int port)
        {
            _Udp = new UdpClient(new IPEndPoint(IPAddress.Loopback, port));
            Port = ((IPEndPoint)_Udp.Client.LocalEndPoint).Port;
            new Thread(Loop) { IsBackground = true, Name = "MemobusPeer" }.Start();
        }

        public int Port { get; }

        public short GetMW(int address) { lock (_MW) { return _MW[address]; } }

        public bool GetMB(int address) { lock (_MB) { return _MB[address]; } }

        /// <summary>Input registers and relays are read-only for the client; the peer sets them.</summary>
        public void SetIW(int address, short value) { lock (_IW) { _IW[address] = value; } }

        public void SetIB(int address, bool value) { lock (_IB) { _IB[address] = value; } }

        void Loop()
        {
            while (!_Stop)
            {
                var from = new IPEndPoint(IPAddress.Any, 0);
                byte[] req;
                try { req = _Udp.Receive(ref from); }
                catch (SocketException) { if (_Stop) { return; } continue; }
                catch (ObjectDisposedException) { return; }
                var reply = Answer(req);
                if (reply != null) { _Udp.Send(reply, reply.Length, from); }
            }
        }

        static ushort Be16(byte[] b, int i) => (ushort)(b[i] << 8 | b[i + 1]);

        /// <summary>The reply datagram to a request (null for one that is not a MEMOBUS request).</summary>
        public byte[] Answer(byte[] req)
        {
            if (req.Length < 12 + 5 || req[0] != 0x11) { return null; }
            var serial = req[1];
            var mfc = req[14];
            var sfc = req[15];
            var cpu = req[16];
            var args = req.Skip(17).ToArray();
            List<byte> data;
            byte error = 0;
            try
            {
                data = Execute(sfc, args, out error);
            }
            catch (IndexOutOfRangeException)
            {
                data = null;
                error = 3;
            }

            var frame = new List<byte> { 0, 0, mfc, error == 0 ? sfc : (byte)(sfc | 0x80), cpu };
            if (error == 0) { frame.AddRange(data); }
            else { frame.Add(error); }
            var frameLen = frame.Count - 2;
            frame[0] = (byte)frameLen;
            frame[1] = (byte)(frameLen >> 8);

            var total = 12 + frame.Count;
            var header = new byte[] { 0x19, serial, 0, 0, 0, 0, (byte)total, (byte)(total >> 8), 0, 0, 0, 0 };
            return header.Concat(frame).ToArray();
        }

        List<byte> Execute(byte sfc, byte[] args, out byte error)
        {
            error = 0;
            var ret = new List<byte>();
            if (args.Length < 4) { error = 3; return ret; }
            int addr = Be16(args, 0);
            int count = Be16(args, 2);
            switch (sfc)
            {
                case 0x01:
                case 0x02:
                    if (count == 0 || count > MaxBits) { error = 3; return ret; }
                    if (addr + count > MemorySize) { error = 2; return ret; }
                    var bits = sfc == 0x01 ? _MB : _IB;
                    lock (bits)
                    {
                        for (int i = 0; i < (count + 7) / 8; i++)
                        {
                            byte b = 0;
                            for (int k = 0; k < 8 && i * 8 + k < count; k++) { if (bits[addr + i * 8 + k]) { b |= (byte)(1 << k); } }
                            ret.Add(b);
                        }
                    }
                    return ret;
                case 0x03:
                case 0x04:
                    if (count == 0 || count > MaxWords) { error = 3; return ret; }
                    if (addr + count > MemorySize) { error = 2; return ret; }
                    var words = sfc == 0x03 ? _MW : _IW;
                    lock (words)
                    {
                        for (int i = 0; i < count; i++) { ret.Add((byte)(words[addr + i] >> 8)); ret.Add((byte)words[addr + i]); }
                    }
                    return ret;
                case 0x0B:
                    if (count == 0 || count > MaxWords || args.Length != 4 + count * 2) { error = 3; return ret; }
                    if (addr + count > MemorySize) { error = 2; return ret; }
                    lock (_MW) { for (int i = 0; i < count; i++) { _MW[addr + i] = (short)Be16(args, 4 + i * 2); } }
                    return args.Take(4).ToList();
                case 0x0F:
                    if (count == 0 || count > MaxBits || args.Length != 4 + (count + 7) / 8) { error = 3; return ret; }
                    if (addr + count > MemorySize) { error = 2; return ret; }
                    lock (_MB) { for (int i = 0; i < count; i++) { _MB[addr + i] = (args[4 + i / 8] >> (i % 8) & 1) != 0; } }
                    return args.Take(4).ToList();
                default:
                    error = 1;
                    return ret;
            }
        }

        public void Dispose()
        {
            _Stop = true;
            _Udp.Close();
        }
    }
}
