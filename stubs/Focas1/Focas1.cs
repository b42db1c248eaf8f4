// Stand-in for Focas1, the CNC maker's FOCAS class (P/Invoke declarations of the Fwlib DLLs, which can't be had
// here), placed in the namespace the logger library 002 compiles it into. Only the types and calls that
// FocasEx uses: the library handle, the operation history (cnc_rdophisno, cnc_rdophistry, cnc_rdophistry4) and
// the load sampling of axes (cnc_sdstartsmpl, cnc_sdreadsmpl, cnc_sdendsmpl; the stand-in's own forms). It talks
// to a CNC over TCP: here the stand-in CNC stubs/FanucCnc, with its own plain line protocol (the real library's
// protocol is not reproduced).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Text;

namespace Ralvero.VALVARIO.KML.Machine.Focas
{
    public class Focas1
    {
        public enum focas_ret : short
        {
            EW_SOCKET = -16,
            EW_HANDLE = -8,
            EW_OK = 0,
            EW_LENGTH = 2,
            EW_NUMBER = 3,
        }

        /// <summary>Records cnc_rdophistry hands back at most in one call.</summary>
        public const int HistoryRecordsPerCall = 10;

        // ---- operation history, older layout ------------------------------------------------------
        /// <summary>One operation history record (older layout); rec_type tells which fields count.</summary>
        public class ODBHIS_data
        {
            public short rec_type;
            public byte mdi_key_code;
            public byte mdi_pw_flag;
            public short sgn_sig_name;
            public byte sgn_sig_old;
            public byte sgn_sig_new;
            public short sgn_sig_no;
            public short alm_alm_grp;
            public short alm_alm_no;
            public sbyte alm_axis_no;
            public sbyte date_year;
            public sbyte date_month;
            public sbyte date_day;
            public sbyte date_pw_flag;
            public sbyte time_hour;
            public sbyte time_minute;
            public sbyte time_second;
            public sbyte time_pw_flag;
        }

        public class ODBHIS_datas
        {
            public ODBHIS_data data1, data2, data3, data4, data5, data6, data7, data8, data9, data10;
        }

        /// <summary>Records s_no..e_no of the operation history (older layout).</summary>
        public class ODBHIS
        {
            public ushort s_no;
            public ushort e_no;
            public ODBHIS_datas data = new ODBHIS_datas();
        }

        // ---- operation history, layout 4 ----------------------------------------------------------
        [StructLayout(LayoutKind.Sequential, Pack = 4)]
        public struct REC_HEAD4
        {
            public short rec_len;
            public short rec_type;
        }

        /// <summary>An MDI key operation with its time.</summary>
        [StructLayout(LayoutKind.Sequential, Pack = 4)]
        public struct REC_MDI4
        {
            public byte key_code;
            public byte pw_flag;
            public byte pth_no;
            public byte ex_flag;
            public byte hour;
            public byte minute;
            public byte second;
            public byte dummy;
        }

        /// <summary>A signal change.</summary>
        [StructLayout(LayoutKind.Sequential, Pack = 4)]
        public struct REC_SGN4
        {
            public byte sig_name;
            public byte sig_old;
            public byte sig_new;
            public byte pth_no;
            public short sig_no;
            public byte hour;
            public byte minute;
            public byte second;
            public byte dummy1;
            public short dummy2;
        }

        /// <summary>A date and time stamp.</summary>
        [StructLayout(LayoutKind.Sequential, Pack = 4)]
        public struct REC_DATE4
        {
            public short evnt_type;
            public short year;
            public short month;
            public short day;
            public short hour;
            public short minute;
            public short second;
            public short dummy;
        }

        /// <summary>Any other record (power, alarm, operator message ...): its payload is not read.</summary>
        [StructLayout(LayoutKind.Sequential, Pack = 4)]
        public struct REC_OPM4
        {
            public short om_no;
            public byte hour;
            public byte minute;
            public byte second;
            public byte dummy1;
            public short dummy2;
        }

        [StructLayout(LayoutKind.Sequential, Pack = 4)] public struct REC_MDI { public short rec_len; public short rec_type; public REC_MDI4 data; }
        [StructLayout(LayoutKind.Sequential, Pack = 4)] public struct REC_SGN { public short rec_len; public short rec_type; public REC_SGN4 data; }
        [StructLayout(LayoutKind.Sequential, Pack = 4)] public struct REC_DATE { public short rec_len; public short rec_type; public REC_DATE4 data; }
        [StructLayout(LayoutKind.Sequential, Pack = 4)] public struct REC_OPM { public short rec_len; public short rec_type; public REC_OPM4 data; }

        /// <summary>
        /// One operation history record (layout 4): the members overlay each other, rec_head gives the length and
        /// type common to all; in the buffer of cnc_rdophistry4 each record takes rec_len bytes.
        /// </summary>
        [StructLayout(LayoutKind.Explicit)]
        public class ODBOPHIS4
        {
            [FieldOffset(0)] public REC_HEAD4 rec_head;
            [FieldOffset(0)] public REC_MDI rec_mdi;
            [FieldOffset(0)] public REC_SGN rec_sgn;
            [FieldOffset(0)] public REC_DATE rec_date;
            [FieldOffset(0)] public REC_OPM rec_opm;
        }

        // ---- library handle --------------------------------------------------------------------------
        class Connection
        {
            public TcpClient Client;
            public StreamReader Reader;
            public StreamWriter Writer;
        }

        static readonly Dictionary<ushort, Connection> Connections = new Dictionary<ushort, Connection>();
        static ushort _NextHandle = 1;

        /// <summary>Connects to the CNC at ip:port (timeout in seconds) and hands back a library handle.</summary>
        public static short cnc_allclibhndl3(string ip, ushort port, int timeout, out ushort FlibHndl)
        {
            FlibHndl = 0;
            try
            {
                // a plain blocking connect: the stand-in CNC answers on this machine at once
                var client = new TcpClient();
                client.Connect(ip, port);
                var ms = Math.Max(1, timeout) * 1000;
                client.ReceiveTimeout = ms;
                client.SendTimeout = ms;
                var stream = client.GetStream();
                lock (Connections)
                {
                    FlibHndl = _NextHandle++;
                    Connections[FlibHndl] = new Connection
                    {
                        Client = client,
                        Reader = new StreamReader(stream, Encoding.ASCII),
                        Writer = new StreamWriter(stream, Encoding.ASCII) { NewLine = "\n", AutoFlush = true },
                    };
                }
                return (short)focas_ret.EW_OK;
            }
            catch (Exception)
            {
                return (short)focas_ret.EW_SOCKET;
            }
        }

        public static short cnc_freelibhndl(ushort FlibHndl)
        {
            Connection con;
            lock (Connections)
            {
                if (!Connections.TryGetValue(FlibHndl, out con)) { return (short)focas_ret.EW_HANDLE; }
                Connections.Remove(FlibHndl);
            }
            try { con.Client.Close(); } catch (Exception) { }
            return (short)focas_ret.EW_OK;
        }

        /// <summary>One request to the CNC: EW_OK with the answer's fields, or the error.</summary>
        static short Request(ushort FlibHndl, string line, out string[] fields)
        {
            fields = null;
            Connection con;
            lock (Connections)
            {
                if (!Connections.TryGetValue(FlibHndl, out con)) { return (short)focas_ret.EW_HANDLE; }
            }
            lock (con)
            {
                try
                {
                    con.Writer.WriteLine(line);
                    var answer = con.Reader.ReadLine();
                    if (answer == null) { return (short)focas_ret.EW_SOCKET; }
                    var parts = answer.Split(' ');
                    var ret = short.Parse(parts[0], CultureInfo.InvariantCulture);
                    fields = parts.Skip(1).ToArray();
                    return ret;
                }
                catch (IOException)
                {
                    return (short)focas_ret.EW_SOCKET;
                }
            }
        }

        /// <summary>A record as the CNC stand-in sends it: type, year, month, day, hour, minute, second, then up to four payload values.</summary>
        static short[] Numbers(string record) => record.Split(',').Select(x => short.Parse(x, CultureInfo.InvariantCulture)).ToArray();

        /// <summary>Number of records in the operation history.</summary>
        public static short cnc_rdophisno(ushort FlibHndl, out ushort hisno)
        {
            hisno = 0;
            var ret = Request(FlibHndl, "HISNO", out var f);
            if (ret == 0) { hisno = ushort.Parse(f[0], CultureInfo.InvariantCulture); }
            return ret;
        }

        /// <summary>
        /// Records s_no..e_no (1-based, at most ten) into odbhis.data.data1..; length is the buffer's size in bytes
        /// (4 plus 24 a record) and must hold them all.
        /// </summary>
        public static short cnc_rdophistry(ushort FlibHndl, ushort s_no, ushort e_no, ushort length, ref ODBHIS odbhis)
        {
            var count = e_no - s_no + 1;
            if (count < 1 || count > HistoryRecordsPerCall) { return (short)focas_ret.EW_NUMBER; }
            if (length < 4 + 24 * count) { return (short)focas_ret.EW_LENGTH; }
            var ret = Request(FlibHndl, $"HIS {s_no} {e_no}", out var f);
            if (ret != 0) { return ret; }
            odbhis.s_no = s_no;
            odbhis.e_no = (ushort)(s_no + f.Length - 1);
            var slots = new ODBHIS_data[HistoryRecordsPerCall];
            for (var i = 0; i < f.Length; i++)
            {
                var v = Numbers(f[i]);
                var d = new ODBHIS_data { rec_type = v[0] };
                switch (v[0] % 5)
                {
                    case 0: d.mdi_key_code = (byte)v[7]; d.mdi_pw_flag = (byte)v[8]; break;
                    case 1: d.sgn_sig_name = v[7]; d.sgn_sig_old = (byte)v[8]; d.sgn_sig_new = (byte)v[9]; d.sgn_sig_no = v[10]; break;
                    case 2: d.alm_alm_grp = v[7]; d.alm_alm_no = v[8]; d.alm_axis_no = (sbyte)v[9]; break;
                    case 3: d.date_year = (sbyte)(v[1] - 2000); d.date_month = (sbyte)v[2]; d.date_day = (sbyte)v[3]; break;
                    case 4: d.time_hour = (sbyte)v[4]; d.time_minute = (sbyte)v[5]; d.time_second = (sbyte)v[6]; break;
                }
                slots[i] = d;
            }
            var data = odbhis.data;
            if (f.Length > 0) data.data1 = slots[0];
            if (f.Length > 1) data.data2 = slots[1];
            if (f.Length > 2) data.data3 = slots[2];
            if (f.Length > 3) data.data4 = slots[3];
            if (f.Length > 4) data.data5 = slots[4];
            if (f.Length > 5) data.data6 = slots[5];
            if (f.Length > 6) data.data7 = slots[6];
            if (f.Length > 7) data.data8 = slots[7];
            if (f.Length > 8) data.data9 = slots[8];
            if (f.Length > 9) data.data10 = slots[9];
            return (short)focas_ret.EW_OK;
        }

        /// <summary>
        /// Records s_no..e_no (layout 4) into buffer, one after the other, each rec_len bytes long, as many as fit
        /// in length bytes; e_no and length come back as the last record and the bytes written.
        /// </summary>
        public static short cnc_rdophistry4(ushort FlibHndl, ushort s_no, ref ushort e_no, ref ushort length, byte[] buffer)
        {
            if (e_no < s_no) { return (short)focas_ret.EW_NUMBER; }
            var ret = Request(FlibHndl, $"HIS {s_no} {e_no}", out var f);
            if (ret != 0) { return ret; }
            var max = Math.Min(length, buffer.Length);
            var used = 0;
            var last = s_no - 1;
            foreach (var record in f)
            {
                var bytes = ToBytes4(Numbers(record));
                if (used + bytes.Length > max) { break; }
                Array.Copy(bytes, 0, buffer, used, bytes.Length);
                used += bytes.Length;
                last++;
            }
            if (last < s_no) { return (short)focas_ret.EW_LENGTH; }
            e_no = (ushort)last;
            length = (ushort)used;
            return (short)focas_ret.EW_OK;
        }

        /// <summary>A record in layout 4 (the older layout's separate date and time records both become type 3).</summary>
        static byte[] ToBytes4(short[] v)
        {
            var rec = new ODBOPHIS4();
            short len;
            switch (v[0] % 5)
            {
                case 0:
                    rec.rec_mdi.data = new REC_MDI4 { key_code = (byte)v[7], pw_flag = (byte)v[8], pth_no = 1, hour = (byte)v[4], minute = (byte)v[5], second = (byte)v[6] };
                    len = (short)Marshal.SizeOf(typeof(REC_MDI));
                    rec.rec_head.rec_type = 0;
                    break;
                case 1:
                    rec.rec_sgn.data = new REC_SGN4 { sig_name = (byte)v[7], sig_old = (byte)v[8], sig_new = (byte)v[9], sig_no = v[10], pth_no = 1, hour = (byte)v[4], minute = (byte)v[5], second = (byte)v[6] };
                    len = (short)Marshal.SizeOf(typeof(REC_SGN));
                    rec.rec_head.rec_type = 1;
                    break;
                case 3:
                case 4:
                    rec.rec_date.data = new REC_DATE4 { year = v[1], month = v[2], day = v[3], hour = v[4], minute = v[5], second = v[6] };
                    len = (short)Marshal.SizeOf(typeof(REC_DATE));
                    rec.rec_head.rec_type = 3;
                    break;
                default:
                    len = (short)Marshal.SizeOf(typeof(REC_OPM));
                    rec.rec_head.rec_type = v[0];
                    break;
            }
            rec.rec_head.rec_len = len;
            var all = new byte[Marshal.SizeOf(typeof(ODBOPHIS4))];
            var handle = GCHandle.Alloc(all, GCHandleType.Pinned);
            try { Marshal.StructureToPtr(rec, handle.AddrOfPinnedObject(), false); }
            finally { handle.Free(); }
            return all.Take(len).ToArray();
        }

        // ---- load sampling of axes ---------------------------------------------------------------------
        /// <summary>Starts sampling the load (%) of the given axes (1-based) every intervalMs while the CNC runs a cycle.</summary>
        public static short cnc_sdstartsmpl(ushort FlibHndl, short[] axes, int intervalMs)
            => Request(FlibHndl, $"SMPL START {intervalMs} {string.Join(",", axes)}", out _);

        /// <summary>
        /// Takes the samples gathered since the last read: data[ch][i] for each started axis. status: -1 the CNC is
        /// standing by (no cycle yet), 1 sampling goes on, 0 the cycle has ended and every sample has been read.
        /// </summary>
        public static short cnc_sdreadsmpl(ushort FlibHndl, out short status, out float[][] data)
        {
            status = -1;
            data = new float[0][];
            var ret = Request(FlibHndl, "SMPL READ", out var f);
            if (ret != 0) { return ret; }
            status = short.Parse(f[0], CultureInfo.InvariantCulture);
            data = f.Skip(1).Select(ch => ch == "-" ? new float[0] : ch.Split(',').Select(x => float.Parse(x, CultureInfo.InvariantCulture)).ToArray()).ToArray();
            return (short)focas_ret.EW_OK;
        }

        public static short cnc_sdendsmpl(ushort FlibHndl) => Request(FlibHndl, "SMPL END", out _);
    }
}
