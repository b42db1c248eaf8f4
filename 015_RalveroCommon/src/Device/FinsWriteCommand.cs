/*
 * Builds a FINS memory write with MRC 0x01 and SRC 0x02. SetValues stores the element count and
 * the data, one byte per bit or two big-endian bytes per word, and GetArgs writes the address
 * fields followed by that data.
 */
using System.Collections.Generic;
using Ralvero.Common.Data;
namespace Ralvero.Common.Device
{
	internal class FinsWriteCommand : FinsCmdBase
	{
		public byte MemType {get;set;}
		public ushort MemCh {get;set;}
		public byte MemBit {get;set;}
		ushort ElemNum {get;set;}
		List<byte> WriteData {get;set;} = new List<byte>();
		public FinsWriteCommand()
		{
			MRC = 0x01;
			SRC = 0x02;
		}
		public override
		List<byte> GetArgs()
		{
			var result = new List<byte>();
			result.AddRange(MemType.BeFrom());
			result.AddRange(MemCh.BeFrom());
			result.AddRange(MemBit.BeFrom());
			result.AddRange(ElemNum.BeFrom());
			result.AddRange(WriteData);
			return result;
		}
		public void SetValues(List<bool> values)
		{
			ElemNum = (ushort)values.Count;
			WriteData = values.ToList(x=>(byte)(x ? 0x01:0x00));
		}
		public void SetValues(List<short> values)
		{
			ElemNum = (ushort)values.Count;
			var tmp = new List<byte>();

			foreach (short v in values) {
				// The cast to ushort keeps the bit pattern, so -1 is sent as 0xFF 0xFF.
				tmp.AddRange(((ushort)v).BeFrom());
			}
			WriteData = tmp;
		}
	}
}
