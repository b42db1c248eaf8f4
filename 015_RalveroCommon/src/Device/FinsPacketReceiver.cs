/*
 * Receives one FINS/TCP frame from a TcpClientEx and splits it into Length, Command, ErrorCode and
 * Payload. RecvPacket searches byte by byte for the FinsTcp.Header sequence, then reads a 4-byte
 * big-endian length and that many more bytes, and ParsePacket fills the properties from the whole
 * frame. The properties keep the last frame received, so callers read them after RecvPacket
 * returns.
 */
#region Imports Directives
using System;
using System.Collections.Generic;
using System.Linq;
using System.Diagnostics;
using Ralvero.Common.Data;
#endregion

namespace Ralvero.Common.Device
{
	internal class FinsPacketReceiver
	{
		public uint Length {get;private set;}
		public uint Command {get;private set;}
		public uint ErrorCode {get;private set;}
		public List<byte> Payload {get; private set;} = new List<byte>();

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		public
		void RecvPacket(TcpClientEx tcp, bool writeLog)
		{
			Stopwatch sw = Stopwatch.StartNew();
			Queue<byte> recvBytes = new Queue<byte>();
			List<byte> skips = new List<byte>();

			try
			{
				// The timeout only limits the header search; once the header matches, the length
				// and body reads finish in the same pass.
				while (sw.ElapsedMilliseconds < tcp.ReceiveTimeout) {
					if (tcp.Available <= 0 && !tcp.IsDebug) {
						1.MSec().Sleep();
						continue;
					}
					List<byte> tmp;
					tcp.Recv(out tmp, 1, writeLog).IfFalseThenException();
					if (tcp.IsDebug) {
						tmp = FinsTcp.Header;
					}
					recvBytes.EnqueueRange(tmp);
					if (recvBytes.Count >= FinsTcp.Header.Count) {
						// Sliding window: on a mismatch the oldest byte moves to skips and another
						// byte is read, so junk bytes X Y in front of the header are dropped one
						// at a time until the window matches.
						if (!FinsTcp.Header.SequenceEqual(recvBytes)) {
							skips.Add(recvBytes.Dequeue());
							if (skips.Count > MaxPacketSize) {
								throw Exceptions.Plc("FINS/TCPパケットヘッダを受信出来ない為中断しました。");
							}
							continue;
						}
						tcp.Recv(out tmp, 4, writeLog).IfFalseThenException();
						if (tcp.IsDebug) {
							tmp = Enumerable.Repeat((byte)0, 128).ToList();
						}
						recvBytes.EnqueueRange(tmp);
						// The length counts only bytes after the length field: ParsePacket takes 4
						// of them as Command, 4 as ErrorCode and the rest as Payload.
						uint dataLen = tmp.UInt32FromBe32();
						if (dataLen > (uint)MaxPacketSize) {
							throw Exceptions.Plc(String.Format("FINS/TCPパケット長が不正です。Length:{0}", dataLen));
						}
						tcp.Recv(out tmp, (int)dataLen, writeLog).IfFalseThenException();
						recvBytes.EnqueueRange(tmp);
						ParsePacket(recvBytes.ToList());
						if (writeLog) {
							Log.Add("PlcCommForFins", new {Length, Command, ErrorCode, Payload = Payload.ToHexStr()}.GetDump(), false);
						}
						return;
					}
				}
				throw Exceptions.Plc("FINS/TCPパケット受信待ちでタイムアウトしました。");
			} catch {
				var res = skips.Concat(recvBytes);
				Log.Add("PlcCommForFins", "RecvPacket Error res=" + res.ToHexStr(), false);
				throw;
			}
		}

		void ParsePacket(List<byte> packet)
		{
			var bytes = packet.ToList();
			bytes.PopRange(FinsTcp.Header.Count);
			Length = bytes.PopRange(4).UInt32FromBe32();
			Command = bytes.PopRange(4).UInt32FromBe32();
			ErrorCode = bytes.PopRange(4).UInt32FromBe32();
			Payload = bytes.ToList();
		}

		public
		bool CommandIs(FinsCommandCode cmdType)
		{
			return Command == (uint)cmdType;
		}

        private int MaxPacketSize
        {
            get
            {
                return 2028;
            }
        }

        public void DebugSetResult(FinsCommandCode cmdType)
        {
            Command = (uint)cmdType;
        }
	}
}
