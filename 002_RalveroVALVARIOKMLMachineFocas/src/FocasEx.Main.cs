using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using Ralvero.Common;
using Ralvero.Common.Data;
using static Ralvero.VALVARIO.KML.Machine.Focas.Focas1;

namespace Ralvero.VALVARIO.KML.Machine.Focas
{
	/// <summary>
	/// FOCAS による CNC 接続です。操作履歴 (新しく加わった記録と、その日付・時刻) を読み取り、
	/// 指定軸の負荷をサンプリングします。デバッグ時は CNC に接続せず、模擬の操作履歴を読みます。
	/// </summary>
	public partial class FocasEx : IFocasEx
	{
		/// <summary>
		/// Buffer of one cnc_rdophistry call: s_no, e_no and ten records of the older layout.
		/// </summary>
		const ushort OdbhisLength = 4 + 24 * HistoryRecordsPerCall;

		/// <summary>
		/// Buffer of one cnc_rdophistry4 call; records of layout 4 are read in as many calls as they need.
		/// </summary>
		const ushort Odbophis4Length = 1024;

		static readonly Lazy<ResString> _ResStr = new Lazy<ResString>(() => new ResString(Properties.FocasResString.ResourceManager));

		ushort Handle;
		IHistoryDebugContext DebugContext;
		RecordCaptureInfo Capture = new RecordCaptureInfo();
		int SamplingChCount;

		/// <param name="timeout">接続タイムアウト (秒)</param>
		/// <param name="isDebug">CNC に接続せず、模擬の操作履歴を読みます</param>
		public FocasEx(string ipAddress, ushort port = 8193, int timeout = 10, bool isDebug = false)
		{
			IpAddress = ipAddress;
			Port = port;
			Timeout = timeout;
			IsDebug = isDebug;
		}

		public string IpAddress { get; }
		public ushort Port { get; }
		public int Timeout { get; }
		public bool IsDebug { get; }

		/// <summary>
		/// 操作履歴を新しい形式 (cnc_rdophistry4, ODBOPHIS4) で読み取ります。
		/// </summary>
		public bool IsHistory4 { get; set; }

		public bool IsConnected { get; private set; }

		static string ResStr(int no)
		{
			return _ResStr.Value.Get(nameof(FocasEx), no);
		}

		public bool Connect()
		{
			Disconnect();
			if (IsDebug)
			{
				DebugContext = IsHistory4 ? new History4DebugContext() : (IHistoryDebugContext)new HistoryDebugContext();
				IsConnected = true;
				return true;
			}
			var ret = cnc_allclibhndl3(IpAddress, Port, Timeout, out Handle);
			IsConnected = ret == (short)focas_ret.EW_OK;
			Log.Add(nameof(FocasEx), $"Connect {IpAddress}:{Port} {(focas_ret)ret}", false);
			return IsConnected;
		}

		public void Disconnect()
		{
			if (IsConnected && IsDebug.Not())
			{
				cnc_freelibhndl(Handle);
			}
			IsConnected = false;
			Capture = new RecordCaptureInfo();
		}

		/// <summary>
		/// A failed call throws; a lost connection also marks this as disconnected.
		/// </summary>
		void Check(short ret, string call)
		{
			if (ret == (short)focas_ret.EW_OK)
			{
				return;
			}
			if (ret == (short)focas_ret.EW_SOCKET || ret == (short)focas_ret.EW_HANDLE)
			{
				IsConnected = false;
			}
			throw new InvalidOperationException($"{call} {(focas_ret)ret}");
		}

		#region Operation history

		/// <summary>
		/// Reads the whole history and returns the records after the one captured by the previous call, each with
		/// the date and time in effect when it was written. The history keeps a fixed number of records, so once
		/// it is full the captured record moves to a lower number: it is looked for from its old number down.
		/// </summary>
		public List<HistoryRecordItem> ReadNewHistory()
		{
			if (IsConnected.Not())
			{
				throw new InvalidOperationException("Not connected.");
			}
			DebugContext?.Next();

			ushort count;
			Check(DebugContext != null ? DebugContext.cnc_rdophisno(Handle, out count) : cnc_rdophisno(Handle, out count), nameof(cnc_rdophisno));
			var records = count == 0 ? new List<object>() : IsHistory4 ? ReadRecords4(1, count) : ReadRecords(1, count);
			var items = ToItems(records);

			var start = 0;
			if (Capture.IsCaptured)
			{
				var key = Capture.Item.GetKeyText(false);
				for (var i = Math.Min(Capture.Item.No, items.Count) - 1; i >= 0; i--)
				{
					if (items[i].GetKeyText(false) == key)
					{
						start = i + 1;
						break;
					}
				}
			}
			Capture = new RecordCaptureInfo() { TotalCount = items.Count, Item = items.LastOrDefault() };

			if (DebugContext != null)
			{
				Log.Add(nameof(FocasEx), DebugContext.GetHistoryDataSummary(), false);
			}
			return items.Skip(start).ToList();
		}

		/// <summary>
		/// Records s_no..e_no in the older layout, at most ten a call.
		/// </summary>
		List<object> ReadRecords(ushort s_no, ushort e_no)
		{
			var ret = new List<object>();
			for (var from = (int)s_no; from <= e_no; from += HistoryRecordsPerCall)
			{
				var to = Math.Min(e_no, from + HistoryRecordsPerCall - 1);
				var odbhis = new ODBHIS();
				var r = DebugContext != null
					? DebugContext.cnc_rdophistry(Handle, (ushort)from, (ushort)to, OdbhisLength, ref odbhis)
					: cnc_rdophistry(Handle, (ushort)from, (ushort)to, OdbhisLength, ref odbhis);
				Check(r, nameof(cnc_rdophistry));
				var d = odbhis.data;
				ret.AddRange(new[] { d.data1, d.data2, d.data3, d.data4, d.data5, d.data6, d.data7, d.data8, d.data9, d.data10 }.Take(to - from + 1));
			}
			return ret;
		}

		/// <summary>
		/// Records s_no..e_no in layout 4, in as many calls as the buffer needs.
		/// </summary>
		List<object> ReadRecords4(ushort s_no, ushort e_no)
		{
			var ret = new List<object>();
			var from = s_no;
			while (from <= e_no)
			{
				var to = e_no;
				var length = Odbophis4Length;
				var recs = new List<ODBOPHIS4>();
				Check(ReadHistory4(from, ref to, ref length, ref recs), nameof(cnc_rdophistry4));
				if (recs.Count == 0)
				{
					break;
				}
				ret.AddRange(recs);
				from = (ushort)(from + recs.Count);
			}
			return ret;
		}

		/// <summary>
		/// cnc_rdophistry4 into a list: each record of the buffer takes rec_len bytes and is laid over ODBOPHIS4.
		/// </summary>
		short ReadHistory4(ushort s_no, ref ushort e_no, ref ushort length, ref List<ODBOPHIS4> odbhis4)
		{
			if (DebugContext != null)
			{
				return DebugContext.cnc_rdophistry4(Handle, s_no, ref e_no, ref length, ref odbhis4);
			}
			var buffer = new byte[length];
			var ret = cnc_rdophistry4(Handle, s_no, ref e_no, ref length, buffer);
			if (ret != (short)focas_ret.EW_OK)
			{
				return ret;
			}
			var size = Marshal.SizeOf(typeof(ODBOPHIS4));
			for (var offset = 0; offset + 4 <= length;)
			{
				var recLen = BitConverter.ToInt16(buffer, offset);
				if (recLen <= 0)
				{
					break;
				}
				var one = new byte[size];
				Array.Copy(buffer, offset, one, 0, Math.Min(recLen, size));
				var rec = new ODBOPHIS4();
				var handle = GCHandle.Alloc(one, GCHandleType.Pinned);
				try
				{
					Marshal.PtrToStructure(handle.AddrOfPinnedObject(), rec);
				}
				finally
				{
					handle.Free();
				}
				odbhis4.Add(rec);
				offset += recLen;
			}
			return ret;
		}

		/// <summary>
		/// Numbers the records from 1 and gives each the date and time of the stamps before it: in the older
		/// layout a date (3) and a time (4) record, in layout 4 a date and time record (3), and an MDI record
		/// (0) carries its own time.
		/// </summary>
		static List<HistoryRecordItem> ToItems(List<object> records)
		{
			var items = new List<HistoryRecordItem>();
			var stamp = new HistoryRecordItem.DateOrTime();
			for (var i = 0; i < records.Count; i++)
			{
				var time = stamp;
				if (records[i] is ODBHIS_data his)
				{
					if (his.rec_type == 3)
						time = stamp = Stamp(stamp, new DateTime(2000 + his.date_year, his.date_month, his.date_day), null);
					else if (his.rec_type == 4)
						time = stamp = Stamp(stamp, null, new TimeSpan(his.time_hour, his.time_minute, his.time_second));
				}
				else if (records[i] is ODBOPHIS4 his4)
				{
					if (his4.rec_head.rec_type == 3)
					{
						var d = his4.rec_date.data;
						time = stamp = Stamp(stamp, new DateTime(d.year, d.month, d.day), new TimeSpan(d.hour, d.minute, d.second));
					}
					else if (his4.rec_head.rec_type == 0)
					{
						var m = his4.rec_mdi.data;
						time = Stamp(stamp, null, new TimeSpan(m.hour, m.minute, m.second));
					}
				}
				items.Add(new HistoryRecordItem(i + 1, records[i], time));
			}
			return items;
		}

		static HistoryRecordItem.DateOrTime Stamp(HistoryRecordItem.DateOrTime last, DateTime? date, TimeSpan? time)
		{
			var ret = new HistoryRecordItem.DateOrTime();
			date = date ?? (last.HasDate ? last.Date : (DateTime?)null);
			time = time ?? (last.HasTime ? last.Time : (TimeSpan?)null);
			if (date != null)
				ret.SetDate(date.Value.Year, date.Value.Month, date.Value.Day);
			if (time != null)
				ret.SetTime(time.Value.Hours, time.Value.Minutes, time.Value.Seconds);
			return ret;
		}

		/// <summary>
		/// 操作履歴の 1 レコードです。
		/// </summary>
		public partial class HistoryRecordItem
		{
			public HistoryRecordItem(int no, object depRec, DateOrTime time)
			{
				No = no;
				DepRec = depRec;
				Time = time;
			}

			/// <summary>
			/// 履歴番号 (1 から、読み取った時点のもの)
			/// </summary>
			public int No { get; }

			/// <summary>
			/// The record as read: ODBHIS_data (older layout) or ODBOPHIS4.
			/// </summary>
			public object DepRec { get; }

			/// <summary>
			/// 記録された日付・時刻
			/// </summary>
			public DateOrTime Time { get; }

			/// <summary>
			/// オペレーターの操作 (MDI キー) か
			/// </summary>
			public bool IsUserOperation => GetIsUserOperation();

			public override string ToString()
			{
				return GetKeyText();
			}
		}

		#endregion Operation history

		#region Sampling

		/// <summary>
		/// 指定軸 (1 から) の負荷のサンプリングを始めます。CNC がサイクルを始めるまでは待機です。
		/// </summary>
		public bool StartSampling(int intervalMs, params short[] axes)
		{
			var ret = cnc_sdstartsmpl(Handle, axes, intervalMs);
			SamplingChCount = ret == (short)focas_ret.EW_OK ? axes.Length : 0;
			return ret == (short)focas_ret.EW_OK;
		}

		/// <summary>
		/// 前回からのサンプルを読み取ります。Status: CncStandBy は待機中、Continuation は継続中、End は終了
		/// (全サンプル読み取り済み) です。
		/// </summary>
		public ReadResult ReadSampling()
		{
			var result = new ReadResult(SamplingChCount) { TimeStamp = DateTime.Now };
			var ret = cnc_sdreadsmpl(Handle, out var status, out var data);
			result.ResultNo = (focas_ret)ret;
			result.IsSuccess = ret == (short)focas_ret.EW_OK;
			if (result.IsSuccess)
			{
				result.Status = (ReadResult.ReadStatus)status;
				for (var ch = 0; ch < result.Count && ch < data.Length; ch++)
				{
					result[ch].AddRange(data[ch]);
				}
			}
			return result;
		}

		public bool EndSampling()
		{
			SamplingChCount = 0;
			return cnc_sdendsmpl(Handle) == (short)focas_ret.EW_OK;
		}

		#endregion Sampling
	}
}
