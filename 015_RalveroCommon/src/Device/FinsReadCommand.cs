/*
 * Describes a FINS memory read with MRC 0x01 and SRC 0x01. GetArgs serializes memory type,
 * channel, bit and element count big-endian, and once the reply bytes are in Results, GetValuesBit
 * or GetValuesWord decodes them.
 */
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;
using System;

namespace Ralvero.Common.Device
{
	internal class FinsReadCommand : FinsCmdBase
	{
		public byte MemType {get;set;}
		public ushort MemCh {get;set;}
		public byte MemBit {get;set;}
		public ushort ElemNum {get;set;}
		public FinsReadCommand()
		{
			MRC = 0x01;
			SRC = 0x01;
		}
		public
		override
		List<byte> GetArgs()
		{
			var result = new List<byte>();
			result.AddRange(MemType.BeFrom());
			result.AddRange(MemCh.BeFrom());
			result.AddRange(MemBit.BeFrom());
			result.AddRange(ElemNum.BeFrom());
			return result;
		}
		public List<bool> GetValuesBit()
		{
			if (Results.Count != ElemNum) {
				throw Ralvero.Common.Data.Exceptions.Plc(String.Format("読み出しデータの長さが不正です。Request:{0},Result:{1}", ElemNum, Results.Count));
			}
			// One byte per element, and only its low bit counts, so 0x01 and 0x03 both give true.
			return Results.ToList(x => (x & 0x01) != 0);
		}
		public List<short> GetValuesWord()
		{
			if (Results.Count / 2 != ElemNum) {
				throw Ralvero.Common.Data.Exceptions.Plc(String.Format("読み出しデータの長さが不正です。Request:{0},Result:{1}", ElemNum, Results.Count / 2));
			}
			// Bytes are paired by index, 0 and 1 forming the first word and 2 and 3 the second,
			// each read big-endian; for example 3 words need 6 result bytes.
			return Results
				.Select((v, i) => new {v, i})
				.GroupBy(x => x.i / 2)
				.Select(g => g.Select(x => x.v))
				.ToList()
				.ToList(x => x.Int16FromBe16());
		}

        public void DebugSetResult(bool isBit)
        {
            Results = Enumerable.Repeat((byte)0, ElemNum * (isBit ? 1 : 2)).ToList();
        }
    }
}
