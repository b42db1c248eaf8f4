/*
 * Interprets and generates operation-history records of the kind read from a CNC through the
 * Focas1 API, and holds float samples read per channel. HistoryRecordItem classifies a record held
 * in DepRec, which may be either an ODBHIS_data or an ODBOPHIS4, and renders it as key text.
 * DateOrTime merges a date and a time that arrive in separate records into one timestamp. The
 * debug contexts answer the history calls cnc_rdophisno, cnc_rdophistry and cnc_rdophistry4 from
 * an in-memory list that each Next call grows, so Next must run before any read. ReadResult keeps
 * one float list per channel together with the outcome of the read.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using Ralvero.VALVARIO.KML.Machine.Focas;
using Ralvero.VALVARIO.NcLib;
using Ralvero.Common;
using Ralvero.Common.Data;
using static Ralvero.VALVARIO.KML.Machine.Focas.Focas1;

using F = Ralvero.VALVARIO.KML.Machine.Focas.Focas1;

namespace Ralvero.VALVARIO.KML.Machine.Focas
{
	public partial class FocasEx : IFocasEx
	{
		/// <summary>
		/// 履歴レコードの時刻・日付読み取り結果を表します
		/// </summary>
		partial class HistoryRecordItem
		{
			/// <summary>
			/// Treats a record as a user operation when it is an MDI key entry. For ODBHIS_data
			/// that means rec_type 0, 5 or 10, the same types OpeBlocks generates. For ODBOPHIS4 it
			/// means rec_type 0 in the header. Any other type, or a DepRec of neither class, gives
			/// false.
			/// </summary>
			bool GetIsUserOperation()
			{

				{
					var head = this.DepRec as ODBHIS_data;
					if (head != null)
					{
						if (head.rec_type == 0)
							return true;
						if (head.rec_type == 5)
							return true;
						if (head.rec_type == 10)
							return true;
					}
				}
				{
					var head = this.DepRec as ODBOPHIS4;
					if (head != null)
					{
						if (head.rec_head.rec_type == 0)
							return true;
					}
				}

				return false;
			}

			/// <summary>
			/// Builds a diagnostic key of the form "no=N rec_type=T", followed by the fields that
			/// belong to that record type. With includeRecNo false the "no=" part is dropped, so
			/// identical records at different positions give equal text. Returns an empty string
			/// when DepRec is of neither class.
			/// </summary>
			public string GetKeyText(bool includeRecNo = true)
			{
				{
					var head = this.DepRec as ODBHIS_data;
					if (head != null)
					{
						var s1 = includeRecNo ? string.Format("no={0} rec_type={1}", No, head.rec_type) : string.Format("rec_type={0}", head.rec_type);
						var s2 = "";
						// Types 5, 6, 7 and 10 to 12 share the layouts of types 0, 1 and 2, so the
						// same fields are printed for them. Types 8 and 9 fall through to the
						// default text.
						switch (head.rec_type)
						{
							case 0: s2 = string.Format("mdi_key_code={0} mdi_pw_flag={1}", head.mdi_key_code, head.mdi_pw_flag); break;				//MDI_OPE
							case 1: s2 = string.Format("sgn_sig_name={0} sgn_sig_old={1} sgn_sig_new={2} sgn_sig_no={3}", head.sgn_sig_name, head.sgn_sig_old, head.sgn_sig_new, head.sgn_sig_no); break;	//SGN_CHG
							case 2: s2 = string.Format("alm_alm_grp={0} alm_alm_no={1} alm_axis_no={2}", head.alm_alm_grp, head.alm_alm_no, head.alm_axis_no); break;									//ALM_MSG
							case 3: s2 = string.Format("date_year={0} date_month={1} date_day={2}, date_pw_flag={3}", head.date_year, head.date_month, head.date_day, head.date_pw_flag); break;   //DATE_MSG
							case 4: s2 = string.Format("time_hour={0} time_minute={1} time_second={2} time_pw_flag={3}", head.time_hour, head.time_minute, head.time_second, head.time_pw_flag); break;   //TIME_MSG
							case 5: s2 = string.Format("mdi_key_code={0} mdi_pw_flag={1}", head.mdi_key_code, head.mdi_pw_flag); break;							//MDI_OPE + PW_MSG
							case 6: s2 = string.Format("sgn_sig_name={0} sgn_sig_old={1} sgn_sig_new={2} sgn_sig_no={3}", head.sgn_sig_name, head.sgn_sig_old, head.sgn_sig_new, head.sgn_sig_no); break;	//SGN_CHG + PW_MSG
							case 7: s2 = string.Format("alm_alm_grp={0} alm_alm_no={1} alm_axis_no={2}", head.alm_alm_grp, head.alm_alm_no, head.alm_axis_no); break;						//ALM_MSG + PW_MSG
							case 10: s2 = string.Format("mdi_key_code={0} mdi_pw_flag={1}", head.mdi_key_code, head.mdi_pw_flag); break;						//MDI_OPE + PW_MSG + ALM_MSG
							case 11: s2 = string.Format("sgn_sig_name={0} sgn_sig_old={1} sgn_sig_new={2} sgn_sig_no={3}", head.sgn_sig_name, head.sgn_sig_old, head.sgn_sig_new, head.sgn_sig_no); break;	//SGN_CHG + PW_MSG + ALM_MSG
							case 12: s2 = string.Format("alm_alm_grp={0} alm_alm_no={1} alm_axis_no={2}", head.alm_alm_grp, head.alm_alm_no, head.alm_axis_no); break;						//ALM_MSG + PW_MSG + ALM_MSG
							default: s2 = "!!Unknown!!"; break;
						}
						return s1 + " " + s2;
					}
				}
				{
					var head = this.DepRec as ODBOPHIS4;
					if (head != null)
					{
						var s1 = includeRecNo ? string.Format("no={0} rec_type={1}", No, head.rec_head.rec_type) : string.Format("rec_type={0}", head.rec_head.rec_type);
						var s2 = "";
						// Only MDI (0) and date (3) records have printed fields. The end marker -1
						// leaves s2 empty, so the result ends with a trailing space, e.g. "no=4
						// rec_type=-1 ".
						switch (head.rec_head.rec_type)
						{
							case 0: s2 = string.Format("key_code={0} pw_flag={1} pth_no={2} ex_flag={3} hour={4} minute={5} second={6}", head.rec_mdi.data.key_code, head.rec_mdi.data.pw_flag, head.rec_mdi.data.pth_no, head.rec_mdi.data.ex_flag, head.rec_mdi.data.hour, head.rec_mdi.data.minute, head.rec_mdi.data.second); break; //MDI_OPE
							case 3: s2 = string.Format("evnt_type={0} year={1} month={2} day={3} hour={4} minute={5} second={6}", head.rec_date.data.evnt_type, head.rec_date.data.year, head.rec_date.data.month, head.rec_date.data.day, head.rec_date.data.hour, head.rec_date.data.minute, head.rec_date.data.second); break; //DATE
							case 1:
							case 2:
							case 4:
							case 5:
							case 6:
							case 7:
							case 8:
							case 9:
							case 10:
							case 11:
							case 12:
								s2 = "Ignore message";
								break;
							case -1: break; //ODBOPHIS_RECORD_TYPE_END
							default: s2 = "!! Unknown !!"; break;
						}

						return s1 + " " + s2;
					}
				}
				return "";
			}

			/// <summary>
			/// Collects a date and a time that come from separate history records. Each setter
			/// marks its half as present and returns the same instance, so calls can be chained.
			/// </summary>
			public class DateOrTime
			{
				public bool HasDate { get; private set; }
				public bool HasTime { get; private set; }
				public DateTime Date { get; private set; }
				public TimeSpan Time { get; private set; }
				/// <summary>
				/// True when neither a date nor a time has been set.
				/// </summary>
				public bool IsEmpty { get { return !(this.HasDate || this.HasTime); } }
				/// <summary>
				/// Adds both halves together. When only a time has been set, Date is still
				/// default(DateTime), so the result falls on the minimum DateTime day.
				/// </summary>
				public DateTime DateTime { get { return (this.Date + this.Time); } }

				public DateOrTime SetDate(int yyyy, int mm, int dd)
				{
					this.HasDate = true;
					// DateTime's constructor throws ArgumentOutOfRangeException for an impossible
					// date, such as month 13. HasDate has already been set to true by the time it
					// throws.
					this.Date = new DateTime(yyyy, mm, dd);
					return this;
				}
				public DateOrTime SetTime(int hh, int mm, int ss)
				{
					this.HasTime = true;
					// TimeSpan does not reject an hour of 24 or more. For example, 25:00:00
					// becomes one day and one hour, which moves DateTime into the following day.
					this.Time = new TimeSpan(hh, mm, ss);
					return this;
				}
			}

		}
		/// <summary>
		/// Pairs a record count with the item found, if any. IsCaptured is true only once Item has
		/// been assigned.
		/// </summary>
		class RecordCaptureInfo
		{
			public int TotalCount { get; set; }
			public HistoryRecordItem Item { get; set; }
			public bool IsCaptured { get { return (this.Item != null); } }
		}
		

		#region Test



		/// <summary>
		/// Generates TRecType history records in memory and answers the history read calls from
		/// them. Records is created only by the first Next, so Next must precede cnc_rdophisno or
		/// any read. Subclasses supply the record factories and the read methods; the base versions
		/// throw NotImplementedException.
		/// </summary>
		abstract class HistoryDebugContextBase<TRecType>
		{
			/// <summary>
			/// Number of Next calls so far; it decides which blocks each call appends.
			/// </summary>
			protected int NextCount;

			/// <summary>
			/// Holds the records appended by the latest Next, which the summary reports. Records is
			/// the whole history, oldest first.
			/// </summary>
			public List<TRecType> AddRecords;
			public List<TRecType> Records;

			public short cnc_rdophisno(ushort FlibHndl, out ushort hisno)
			{
				// Reports the number of records held. Next caps this at 100, so the ushort cast
				// cannot overflow.
				hisno = (ushort)this.Records.Count;
				return (short)focas_ret.EW_OK;
			}
			public virtual short cnc_rdophistry(ushort FlibHndl, ushort s_no, ushort e_no, ushort length, ref ODBHIS odbhis)
			{
				throw new NotImplementedException();
			}
			public virtual short cnc_rdophistry4(ushort FlibHndl, ushort s_no, ref ushort e_no, ref ushort length, ref List<ODBOPHIS4> odbhis4)
			{
				throw new NotImplementedException();
			}

			/// <summary>
			/// The first call starts Records with 10 other, 10 operation and 1 time record, 21 in
			/// all. Later calls follow NextCount modulo 3: 0 adds nothing, 1 adds 10 other records
			/// plus a time record, and 2 adds 10 operation records plus a time record. Every fifth
			/// call also adds date blocks. For example, call 5 (5 mod 3 = 2, 5 mod 5 = 0) adds 10 +
			/// 1 + 1 = 12 records, while call 3 adds none.
			/// </summary>
			public void Next()
			{
				this.NextCount++;
				this.AddRecords = new List<TRecType>();
				if (this.NextCount == 1)
				{
					this.Records = new List<TRecType>();
					this.AddRecords.AddRange(this.OtherBlocks(10));
					this.AddRecords.AddRange(this.OpeBlocks(10));
					this.AddRecords.AddRange(this.TimeBlocks(1));
				}
				if (this.NextCount > 1)
				{
					switch (this.NextCount % 3)
					{
						case 0:
							break;
						case 1:
							this.AddRecords.AddRange(this.OtherBlocks(10));
							this.AddRecords.AddRange(this.TimeBlocks(1));
							break;
						case 2:
							this.AddRecords.AddRange(this.OpeBlocks(10));
							this.AddRecords.AddRange(this.TimeBlocks(1));
							break;
					}
					if (this.NextCount % 5 == 0)
					{
						this.AddRecords.AddRange(this.DateBlocks(1));
					}
				}

				this.Records.AddRange(this.AddRecords);
				// Drops the oldest records until 100 remain. Once the cap is reached, 1-based
				// record numbers shift down by the number removed, so the same record appears
				// under a smaller number on later reads.
				while (this.Records.Count > 100)
				{
					this.Records.RemoveAt(0);
				}
			}
			protected virtual List<TRecType> TimeBlocks(int count)
			{
				throw new NotImplementedException();
			}
			protected virtual List<TRecType> DateBlocks(int count)
			{
				throw new NotImplementedException();
			}
			protected virtual List<TRecType> OpeBlocks(int count)
			{
				throw new NotImplementedException();
			}
			protected virtual List<TRecType> OtherBlocks(int count)
			{
				throw new NotImplementedException();
			}

			public virtual string GetHistoryDataSummary()
			{
				throw new NotImplementedException();
			}

		}
		class HistoryDebugContext : HistoryDebugContextBase<ODBHIS_data>, IHistoryDebugContext
		{
			/// <summary>
			/// Copies records s_no through e_no (1-based, inclusive) into data1..data10 in order;
			/// for example, s_no 3 and e_no 7 fill data1..data5 with records 3 to 7. Slots past the
			/// number of records found keep their previous contents, and records beyond the tenth
			/// are not copied. The length argument is ignored, and the call reports EW_OK.
			/// </summary>
			public override short cnc_rdophistry(ushort FlibHndl, ushort s_no, ushort e_no, ushort length, ref ODBHIS odbhis)
			{
				var his = new List<ODBHIS_data>();
				his.Add(odbhis.data.data1);
				his.Add(odbhis.data.data2);
				his.Add(odbhis.data.data3);
				his.Add(odbhis.data.data4);
				his.Add(odbhis.data.data5);
				his.Add(odbhis.data.data6);
				his.Add(odbhis.data.data7);
				his.Add(odbhis.data.data8);
				his.Add(odbhis.data.data9);
				his.Add(odbhis.data.data10);
				odbhis.s_no = s_no;
				odbhis.e_no = e_no;
				// A negative Skip skips nothing and a negative Take returns nothing. So s_no 0
				// starts at the first record, and an e_no below s_no yields no records.
				var recs = this.Records.Skip(s_no - 1).Take(e_no - s_no + 1).ToList();

				for (int recIndex = 0; recIndex < recs.Count; recIndex++)
				{
					var rec = recs[recIndex];
					switch (recIndex)
					{
						case 0: odbhis.data.data1 = rec; break;
						case 1: odbhis.data.data2 = rec; break;
						case 2: odbhis.data.data3 = rec; break;
						case 3: odbhis.data.data4 = rec; break;
						case 4: odbhis.data.data5 = rec; break;
						case 5: odbhis.data.data6 = rec; break;
						case 6: odbhis.data.data7 = rec; break;
						case 7: odbhis.data.data8 = rec; break;
						case 8: odbhis.data.data9 = rec; break;
						case 9: odbhis.data.data10 = rec; break;
					}
				}
				return (short)focas_ret.EW_OK;
			}

			protected override List<ODBHIS_data> TimeBlocks(int count)
			{
				// Builds one time record (type 4) from the local clock. ODBHIS_data is a class and
				// recs holds a single element, so all count entries in the result refer to that
				// one object.
				var now = DateTime.Now;
				var hisTime = new ODBHIS_data()
				{
					rec_type = 4,
					time_hour = (sbyte)now.Hour,
					time_minute = (sbyte)now.Minute,
					time_second = (sbyte)now.Second,
					time_pw_flag = Utils.GetRandom<sbyte>(0, 1, 1)
				};
				var recs = new[] { hisTime }.ToList();
				return Enumerable.Range(0, count).Select(x => recs[Utils.GetRandom<int>(0, recs.Count - 1, 1)]).ToList();
			}
			protected override List<ODBHIS_data> DateBlocks(int count)
			{
				var now = DateTime.Now;
				// The year is stored as an offset from 2000 so that it fits in an sbyte.
				var hisDate = new ODBHIS_data()
				{
					rec_type = 3,
					date_year = (sbyte)(now.Year - 2000),
					date_month = (sbyte)now.Month,
					date_day = (sbyte)now.Day,
					date_pw_flag = Utils.GetRandom<sbyte>(0, 1, 1)
				};
				var recs = new[] { hisDate }.ToList();
				return Enumerable.Range(0, count).Select(x => recs[Utils.GetRandom<int>(0, recs.Count - 1, 1)]).ToList();
			}
			/// <summary>
			/// Produces MDI key records of types 0, 5 and 10, the types GetIsUserOperation counts
			/// as user operations. Each pick reuses one of three objects, so repeated entries share
			/// the same random key code.
			/// </summary>
			protected override List<ODBHIS_data> OpeBlocks(int count)
			{
				var hisOpe = new ODBHIS_data()
				{
					rec_type = 0,
					mdi_key_code = Utils.GetRandom<byte>(0, 0xFF, 1),
					mdi_pw_flag = Utils.GetRandom<byte>(0, 0x01, 1)
				};
				var hisOpePw = new ODBHIS_data()
				{
					rec_type = 5,
					mdi_key_code = Utils.GetRandom<byte>(0, 0xFF, 1),
					mdi_pw_flag = Utils.GetRandom<byte>(0, 0x01, 1)
				};
				var hisOpePwAlm = new ODBHIS_data()
				{
					rec_type = 10,
					mdi_key_code = Utils.GetRandom<byte>(0, 0xFF, 1),
					mdi_pw_flag = Utils.GetRandom<byte>(0, 0x01, 1)
				};
				var recs = new[] { hisOpe, hisOpePw, hisOpePwAlm }.ToList();
				return Enumerable.Range(0, count).Select(x => recs[Utils.GetRandom<int>(0, recs.Count - 1, 1)]).ToList();
			}
			/// <summary>
			/// Produces records of types 1, 2, 6, 7, 11 and 12 with only rec_type set.
			/// GetIsUserOperation rejects every one of these types.
			/// </summary>
			protected override List<ODBHIS_data> OtherBlocks(int count)
			{
				var types = new[] { 1, 2, 6, 7, 11, 12 };
				var recs = types.Select(x => new ODBHIS_data() { rec_type = (short)x }).ToList();
				return Enumerable.Range(0, count).Select(x => recs[Utils.GetRandom<int>(0, recs.Count - 1, 1)]).ToList();
			}

			/// <summary>
			/// Formats counts with ResStr strings. It first gives the call count and the totals
			/// over all of Records for time (4), date (3), operation (0, 5, 10) and other types. It
			/// then gives the same breakdown for AddRecords; each group is closed by ")" and all
			/// parts are joined with spaces.
			/// </summary>
			public override string GetHistoryDataSummary()
			{
				var strs = new List<string>();
				strs.Add(string.Format(ResStr(55), this.NextCount));
				strs.Add(string.Format(ResStr(56), this.Records.Count));
				strs.Add(string.Format(ResStr(57), this.Records.Count(x => x.rec_type == 4)));
				strs.Add(string.Format(ResStr(58), this.Records.Count(x => x.rec_type == 3)));
				strs.Add(string.Format(ResStr(59), this.Records.Count(x => new[] { 0, 5, 10 }.Any(y => y == x.rec_type))));
				strs.Add(string.Format(ResStr(60), this.Records.Count(x => new[] { 1, 2, 6, 7, 11, 12 }.Any(y => y == x.rec_type))));
				strs.Add(")");

				strs.Add(string.Format(ResStr(61)));
				strs.Add(string.Format(ResStr(62), this.AddRecords.Count));
				strs.Add(string.Format(ResStr(63), this.AddRecords.Count(x => x.rec_type == 4)));
				strs.Add(string.Format(ResStr(64), this.AddRecords.Count(x => x.rec_type == 3)));
				strs.Add(string.Format(ResStr(65), this.AddRecords.Count(x => new[] { 0, 5, 10 }.Any(y => y == x.rec_type))));
				strs.Add(string.Format(ResStr(66), this.AddRecords.Count(x => new[] { 1, 2, 6, 7, 11, 12 }.Any(y => y == x.rec_type))));
				strs.Add(")");

				return strs.JoinStr(" ");
			}
		}
		class History4DebugContext : HistoryDebugContextBase<ODBOPHIS4>, IHistoryDebugContext
		{
			/// <summary>
			/// Replaces odbhis4 with a new list of records s_no through e_no, using the same
			/// 1-based inclusive range as cnc_rdophistry. Unlike cnc_rdophistry it has no
			/// ten-record limit, and e_no and length come back unchanged.
			/// </summary>
			public override short cnc_rdophistry4(ushort FlibHndl, ushort s_no, ref ushort e_no, ref ushort length, ref List<ODBOPHIS4> odbhis4)
			{
				odbhis4 = this.Records.Skip(s_no - 1).Take(e_no - s_no + 1).ToList();
				return (short)focas_ret.EW_OK;
			}

			/// <summary>
			/// In this format the time block is a type 3 date record that carries both the date and
			/// the clock time. DateBlocks returns an empty list, so the fifth-call date addition in
			/// Next adds nothing here.
			/// </summary>
			protected override List<ODBOPHIS4> TimeBlocks(int count)
			{
				var now = DateTime.Now;
				var hisTime = new ODBOPHIS4();
				// rec_len is set to the marshalled size of the rec_date part.
				hisTime.rec_date.rec_len = Marshal.SizeOf(hisTime.rec_date).ToShort();
				hisTime.rec_date.rec_type = 3;
				hisTime.rec_date.data = new REC_DATE4()
				{
					year = (short)now.Year,
					month = (short)now.Month,
					day = (short)now.Day,
					hour = (short)now.Hour,
					minute = (short)now.Minute,
					second = (short)now.Second,
				};
				var recs = new[] { hisTime }.ToList();
				return Enumerable.Range(0, count).Select(x => recs[Utils.GetRandom<int>(0, recs.Count - 1, 1)]).ToList();
			}
			protected override List<ODBOPHIS4> DateBlocks(int count)
			{
				return new List<ODBOPHIS4>();
			}
			/// <summary>
			/// Builds one type 0 MDI record with a random key code; the other REC_MDI4 fields keep
			/// their defaults.
			/// </summary>
			protected override List<ODBOPHIS4> OpeBlocks(int count)
			{
				var hisOpe = new ODBOPHIS4();
				hisOpe.rec_mdi.rec_len = Marshal.SizeOf(hisOpe.rec_mdi).ToShort();
				hisOpe.rec_mdi.rec_type = 0;
				hisOpe.rec_mdi.data = new REC_MDI4()
				{
					key_code = Utils.GetRandom<byte>(0, 0xFF, 1)
				};
				var recs = new[] { hisOpe }.ToList();
				return Enumerable.Range(0, count).Select(x => recs[Utils.GetRandom<int>(0, recs.Count - 1, 1)]).ToList();
			}
			/// <summary>
			/// Mixes a type 1 signal record carrying a random sig_name with a type 6 record that
			/// has only its header filled.
			/// </summary>
			protected override List<ODBOPHIS4> OtherBlocks(int count)
			{
				var hisOP = new ODBOPHIS4();
				hisOP.rec_sgn.rec_len = Marshal.SizeOf(hisOP.rec_sgn).ToShort();
				hisOP.rec_sgn.rec_type = 1;
				hisOP.rec_sgn.data = new REC_SGN4()
				{
					sig_name = Utils.GetRandom<byte>(0, 0xFF, 1),
				};
				var hisPw = new ODBOPHIS4();
				hisPw.rec_opm.rec_len = Marshal.SizeOf(hisPw.rec_opm).ToShort();
				hisPw.rec_opm.rec_type = 6;
				var recs = new[] { hisOP, hisPw, }.ToList();
				return Enumerable.Range(0, count).Select(x => recs[Utils.GetRandom<int>(0, recs.Count - 1, 1)]).ToList();
			}

			/// <summary>
			/// Follows the same layout as the ODBHIS summary, but counts by rec_head.rec_type: date
			/// (3), MDI (0) and the listed other types.
			/// </summary>
			public override string GetHistoryDataSummary()
			{
				var strs = new List<string>();
				strs.Add(string.Format(ResStr(67), this.NextCount));
				strs.Add(string.Format(ResStr(68), this.Records.Count));
				strs.Add(string.Format(ResStr(69), this.Records.Count(x => x.rec_head.rec_type == 3)));
				strs.Add(string.Format(ResStr(70), this.Records.Count(x => new[] { 0 }.Any(y => y == x.rec_head.rec_type))));
				strs.Add(string.Format(ResStr(71), this.Records.Count(x => new[] { 1, 2, 4, 5, 6, 7, 8, 9, 10, 12, -1 }.Any(y => y == x.rec_head.rec_type))));
				strs.Add(")");

				strs.Add(string.Format(ResStr(72)));
				strs.Add(string.Format(ResStr(73), this.AddRecords.Count));
				strs.Add(string.Format(ResStr(74), this.AddRecords.Count(x => x.rec_head.rec_type == 3)));
				strs.Add(string.Format(ResStr(75), this.AddRecords.Count(x => new[] { 0 }.Any(y => y == x.rec_head.rec_type))));
				strs.Add(string.Format(ResStr(76), this.AddRecords.Count(x => new[] { 1, 2, 4, 5, 6, 7, 8, 9, 10, 12, -1 }.Any(y => y == x.rec_head.rec_type))));
				strs.Add(")");

				return strs.JoinStr(" ");
			}

		}


		#endregion Test

		/// <summary>
		/// 指定軸に対する稼働信号を読み取るクエリのパラメータと実行結果を集計したクラスです。
		/// </summary>
		public class ReadResult : List<List<float>>
		{
			/// <summary>
			/// Status of a read. None, the most negative short (-32768), is the initial value until
			/// a status is assigned.
			/// </summary>
			public enum ReadStatus : short
			{
				None = unchecked((short)0x8000),
				CncStandBy = -1,
				End = 0,
				Continuation = 1,
			}

			public DateTime TimeStamp { get; set; }
			public bool IsSuccess { get; set; }
			/// <summary>
			/// Returns the sample count of the first channel. It throws ArgumentOutOfRangeException
			/// when the result was built with zero channels.
			/// </summary>
			public int SamplingCount { get { return this[0].Count; } }
			public focas_ret ResultNo { get; set; }
			public ReadStatus Status { get; set; } = ReadStatus.None;


			/// <summary>
			/// Creates chCount empty channel lists, indexed from 0, for the reader to fill with
			/// samples. A chCount of zero or less creates none.
			/// </summary>
			public ReadResult(int chCount)
			{
				for (int i = 0; i < chCount; i++)
				{
					this.Add(new List<float>());
				}
			}
		}
	}
}
