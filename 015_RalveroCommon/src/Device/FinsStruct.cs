/*
 * Holds the FINS frame layout. FinsRequest fills a header from an address and command codes and
 * serializes it with the payload. FinsResponse parses the same 12 header bytes plus two end-code
 * bytes and exposes the end-code flags. FinsNodeAddresses reads the client and then the server
 * node address as big-endian 32-bit values.
 */
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;

namespace Ralvero.Common.Device
{
	internal class FinsNodeAddresses
	{
		public uint ClientNodeAddr {get;private set;}
		public uint ServerNodeAddr {get;private set;}
		public
		void FromBytes(List<byte> bytes)
		{
			var rem = bytes.ToList();
			ClientNodeAddr = rem.PopRange(4).UInt32FromBe32();
			ServerNodeAddr = rem.PopRange(4).UInt32FromBe32();
		}
	}

	internal class FinsAddr
	{
		public	byte DNA {get;set;}= 0;
		public	byte DA1 {get;set;}	= 0;
		public	byte DA2 {get;set;}	= 0;
		public	byte SNA {get;set;}	= 0;
		public	byte SA1 {get;set;}	= 0;
		public	byte SA2 {get;set;} = 0;
	}

	internal class FinsHeader
	{
		public byte ICF {get;set;}= 0;
		public byte RSV {get;set;}= 0;
		public byte GCT {get;set;}= 0;
		public FinsAddr Addr {get;set;} = new FinsAddr();
		public byte SID {get;set;}= 0;
		public byte MRC {get;set;}= 0;
		public byte SRC {get;set;}= 0;
	}

	internal class FinsRequest
	{
		public FinsHeader Header {get;} = new FinsHeader();
		public List<byte> Payload {get;} = new List<byte>();

		public FinsRequest(FinsAddr addr, byte mrc, byte src, bool needResponse = true)
		{
			// Bit 7 is always set, and bit 0 is set only when no response is wanted; HasResponse
			// reads bit 0 back.
			Header.ICF = (byte)(0x80 | (needResponse ? 0x00 : 0x01));
			Header.RSV = 0x00;
			Header.GCT = 0x02;
			Header.Addr = addr;
			Header.MRC = mrc;
			Header.SRC = src;
		}

		public
		void AddPayload(List<byte> value)
		{
			Payload.AddRange(value);
		}

		public
		List<byte> ToBytes()
		{
			// Wire order is ICF, RSV, GCT, the six address bytes, SID, MRC and SRC, followed by
			// the payload.
			var result = new List<byte>{
				Header.ICF,
				Header.RSV,
				Header.GCT,
				Header.Addr.DNA,
				Header.Addr.DA1,
				Header.Addr.DA2,
				Header.Addr.SNA,
				Header.Addr.SA1,
				Header.Addr.SA2,
				Header.SID,
				Header.MRC,
				Header.SRC,
			};
			result.AddRange(Payload);
			return result;
		}

		public
		bool HasResponse
		{
			get
			{
				return (Header.ICF & 0x01) == 0x00;
			}
		}
	}

	internal class FinsResponse
	{
		public byte MRES {get;private set;}
		public byte SRES {get;private set;}

		public
		void FromBytes(List<byte> bytes)
		{
			// Parses a copy in the same order ToBytes writes, then the end codes MRES and SRES,
			// and appends the remaining bytes to Payload without clearing it first.
			var rem = bytes.ToList();
			Header.ICF = rem.Pop();
			Header.RSV = rem.Pop();
			Header.GCT = rem.Pop();
			Header.Addr.DNA = rem.Pop();
			Header.Addr.DA1 = rem.Pop();
			Header.Addr.DA2 = rem.Pop();
			Header.Addr.SNA = rem.Pop();
			Header.Addr.SA1 = rem.Pop();
			Header.Addr.SA2 = rem.Pop();
			Header.SID = rem.Pop();
			Header.MRC = rem.Pop();
			Header.SRC = rem.Pop();
			MRES = rem.Pop();
			SRES = rem.Pop();
			Payload.AddRange(rem);
		}

		public
		bool IsNetRelayFailed
		{
			get
			{
				return (MRES & 0x80) != 0;
			}
		}

		public
		bool IsStopFailed
		{
			get
			{
				return (SRES & 0x80) != 0;
			}
		}

		public
		bool IsContinueFailed
		{
			get
			{
				return (SRES & 0x40) != 0;
			}
		}

		public
		int MResValue
		{
			get
			{
				// Bit 7 is a flag, so the value drops it: MRES 0x81 gives 1.
				return MRES & 0x7F;
			}
		}

		public
		int SResValue
		{
			get
			{
				// Bits 7 and 6 are the two flags, so the value keeps the low six bits: SRES 0xC5
				// gives 5.
				return SRES & 0x3F;
			}
		}
		public FinsHeader Header {get;} = new FinsHeader();
		public List<byte> Payload {get;} = new List<byte>();

        public void DebugSetResult(byte sid)
        {
            Header.SID = sid;
        }
    }
}
