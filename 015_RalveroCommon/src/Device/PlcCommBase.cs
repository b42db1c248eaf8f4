using System;
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;

namespace Ralvero.Common.Device
{
    /// <summary>
    /// PLC通信の基底。
    /// Init opens the link and Term closes it; Read/Write move words (short) and ReadBit/WriteBit
    /// bits of a device area ("DM", "MW", "MB"...) from a start address. Each returns false on
    /// failure and leaves the reason in LastErrMsg.
    /// </summary>
    public abstract class PlcCommBase : IDisposable
    {
        /// <summary>デバッグ (no device: commands are not sent, replies are faked)</summary>
        public bool IsDebug { get; set; }

        /// <summary>最後のエラー</summary>
        public string LastErrMsg { get; protected set; } = "";

        public abstract bool IsOpen { get; }

        /// <summary>Whether bit areas are packed 16 bits to a word on this link.</summary>
        internal abstract bool IsBitPacking { get; }

        public bool Init()
        {
            LastErrMsg = "";
            if (IsOpen) { Term(); }
            return InitInner();
        }

        public bool Term() => TermInner();

        public void Dispose() => Term();

        public bool Read(string device, int address, List<short> values) => ReadInner(device, address, values);

        /// <summary>count words from the address; null when reading failed.</summary>
        public List<short> Read(string device, int address, int count)
        {
            var values = Enumerable.Repeat((short)0, count).ToList();
            return ReadInner(device, address, values) ? values : null;
        }

        public bool Read(List<string> devices, List<int> addresses, List<short> values) => ReadInner(devices, addresses, values);

        public bool Write(string device, int address, List<short> values) => WriteInner(device, address, values);

        public bool Write(string device, int address, params short[] values) => WriteInner(device, address, values.ToList());

        public bool ReadBit(string device, int address, List<bool> values) => ReadBitInner(device, address, values);

        /// <summary>count bits from the address; null when reading failed.</summary>
        public List<bool> ReadBit(string device, int address, int count)
        {
            var values = Enumerable.Repeat(false, count).ToList();
            return ReadBitInner(device, address, values) ? values : null;
        }

        public bool WriteBit(string device, int address, List<bool> values) => WriteBitInner(device, address, values);

        public bool WriteBit(string device, int address, params bool[] values) => WriteBitInner(device, address, values.ToList());

        protected abstract bool InitInner();

        protected abstract bool TermInner();

        protected abstract bool ReadInner(string device, int address, List<short> values);

        protected abstract bool ReadInner(List<string> devices, List<int> addresses, List<short> values);

        protected abstract bool WriteInner(string device, int address, List<short> values);

        protected abstract bool ReadBitInner(string device, int address, List<bool> values);

        protected abstract bool WriteBitInner(string device, int address, List<bool> values);

        /// <summary>The device and address as the link writes them.</summary>
        protected abstract string GetDeviceName(string device, int address);
    }
}
