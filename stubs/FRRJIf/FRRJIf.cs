// Stand-in for FRRJIf, the robot maker's managed PC interface library (not served by any registry), with only
// the members that 016 KMLL (RobotDevice, DataValue, TaskValue) calls. It talks to a robot controller over TCP:
// here the stand-in controller stubs/FanucRobot, with its own plain line protocol (one request line, one answer
// line "OK ..." or "NG reason"; texts travel as base64 of the controller's bytes and are decoded with the
// Encoding handed to Core). The real library's wire protocol is not reproduced.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Text;

namespace FRRJIf
{
    /// <summary>Kinds of data a DataTable reads from the controller.</summary>
    public enum FRIF_DATA_TYPE
    {
        CURPOS,
        TASK,
        NUMREG_INT,
        STRREG,
        ALARM_CURRENT,
    }

    /// <summary>One connection to a robot controller.</summary>
    public class Core
    {
        TcpClient _Client;
        StreamReader _Reader;
        StreamWriter _Writer;

        public Core(Encoding encoding)
        {
            Encoding = encoding;
            DataTable = new DataTable(this);
        }

        public Encoding Encoding { get; }

        /// <summary>Items read from the controller in one Refresh.</summary>
        public DataTable DataTable { get; }

        /// <summary>Send/receive timeout in milliseconds.</summary>
        public int TimeOutValue { get; set; } = 5000;

        /// <summary>TCP port of the controller's PC interface.</summary>
        public int PortNumber { get; set; } = 60008;

        public bool Connect(string hostName)
        {
            Disconnect();
            try
            {
                // a plain blocking connect: the stand-in controller answers on this machine at once
                var client = new TcpClient();
                client.Connect(hostName, PortNumber);
                client.ReceiveTimeout = TimeOutValue;
                client.SendTimeout = TimeOutValue;
                var stream = client.GetStream();
                _Client = client;
                _Reader = new StreamReader(stream, new UTF8Encoding(false));
                _Writer = new StreamWriter(stream, new UTF8Encoding(false)) { NewLine = "\n", AutoFlush = true };
                return Request("HELLO") != null;
            }
            catch (Exception)
            {
                Disconnect();
                return false;
            }
        }

        public bool Disconnect()
        {
            var had = _Client != null;
            try { _Client?.Close(); } catch (Exception) { }
            _Client = null;
            _Reader = null;
            _Writer = null;
            return had;
        }

        /// <summary>Sends one request; the answer's fields after "OK", or null on NG or a broken connection.</summary>
        internal string[] Request(string line)
        {
            if (_Client == null) { return null; }
            lock (this)
            {
                try
                {
                    _Writer.WriteLine(line);
                    var answer = _Reader.ReadLine();
                    if (answer == null) { Disconnect(); return null; }
                    var fields = answer.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                    return fields.Length > 0 && fields[0] == "OK" ? fields.Skip(1).ToArray() : null;
                }
                catch (IOException)
                {
                    Disconnect();
                    return null;
                }
            }
        }

        internal string Text(string base64) => base64 == "-" ? "" : Encoding.GetString(Convert.FromBase64String(base64));

        bool ReadIo(string io, int start, ref Array values, int count)
        {
            var fields = Request($"READ {io} {start} {count}");
            if (fields == null || fields.Length != count) { return false; }
            var read = Array.CreateInstance(values?.GetType().GetElementType() ?? typeof(short), count);
            for (var i = 0; i < count; i++) { read.SetValue(Convert.ChangeType(short.Parse(fields[i]), read.GetType().GetElementType()), i); }
            values = read;
            return true;
        }

        bool WriteIo(string io, int start, Array values, int count)
        {
            var items = values.Cast<object>().Take(count).Select(x => Convert.ToInt16(x).ToString()).ToList();
            if (items.Count != count) { return false; }
            return Request($"WRITE {io} {start} {string.Join(" ", items)}") != null;
        }

        public bool ReadSDI(int index, ref Array values, int count) => ReadIo("SDI", index, ref values, count);
        public bool ReadSDO(int index, ref Array values, int count) => ReadIo("SDO", index, ref values, count);
        public bool ReadUO(int index, ref Array values, int count) => ReadIo("UO", index, ref values, count);
        public bool WriteSDO(int index, Array values, int count) => WriteIo("SDO", index, values, count);
        public bool WriteRDO(int index, Array values, int count) => WriteIo("RDO", index, values, count);
        public bool WriteSO(int index, Array values, int count) => WriteIo("SO", index, values, count);
        public bool WriteUO(int index, Array values, int count) => WriteIo("UO", index, values, count);
    }

    /// <summary>The items that are read together: Refresh takes one snapshot, GetValue reads from it.</summary>
    public class DataTable
    {
        readonly List<DataItem> _Items = new List<DataItem>();

        internal DataTable(Core core) { Core = core; }

        internal Core Core { get; }

        T Add<T>(T item) where T : DataItem
        {
            _Items.Add(item);
            return item;
        }

        public DataAlarm AddAlarm(FRIF_DATA_TYPE type, int alarmCount, int alarmMessageMode)
            => Add(new DataAlarm(this, type, alarmCount, alarmMessageMode));

        public DataCurPos AddCurPosUF(FRIF_DATA_TYPE type, int group, int uf) => Add(new DataCurPos(this, type, group, uf));

        public DataTask AddTask(FRIF_DATA_TYPE type, int taskNo) => Add(new DataTask(this, type, taskNo));

        public DataNumReg AddNumReg(FRIF_DATA_TYPE type, int startIndex, int endIndex) => Add(new DataNumReg(this, type, startIndex, endIndex));

        public DataString AddString(FRIF_DATA_TYPE type, int startIndex, int endIndex) => Add(new DataString(this, type, startIndex, endIndex));

        /// <summary>Reads every item from the controller; false (and no item has values) when one read fails.</summary>
        public bool Refresh()
        {
            var ok = _Items.All(x => x.HasValue = x.Read());
            if (!ok) { _Items.ForEach(x => x.HasValue = false); }
            return ok;
        }
    }

    /// <summary>An item of a DataTable (Valid: registered with it); GetValue reads what the last Refresh read.</summary>
    public abstract class DataItem
    {
        protected DataItem(DataTable table, FRIF_DATA_TYPE type)
        {
            Table = table;
            DataType = type;
        }

        protected DataTable Table { get; }
        public FRIF_DATA_TYPE DataType { get; }
        /// <summary>
        /// Fixed to true in this stub, whatever the item's group, task or register range, while the
        /// real library's Valid can be false for an item the controller cannot serve.
        /// </summary>
        public bool Valid => true;
        internal bool HasValue { get; set; }

        internal abstract bool Read();

        protected static float F(string s) => float.Parse(s, CultureInfo.InvariantCulture);
        protected static short S(string s) => short.Parse(s, CultureInfo.InvariantCulture);
    }

    /// <summary>Current alarms (1 = newest).</summary>
    public class DataAlarm : DataItem
    {
        readonly int _Count;
        readonly List<string[]> _Alarms = new List<string[]>();

        internal DataAlarm(DataTable table, FRIF_DATA_TYPE type, int alarmCount, int alarmMessageMode) : base(table, type)
        {
            _Count = alarmCount;
        }

        internal override bool Read()
        {
            _Alarms.Clear();
            for (var no = 1; no <= _Count; no++)
            {
                var fields = Table.Core.Request($"ALARM {no}");
                if (fields == null || fields.Length != 14) { return false; }
                _Alarms.Add(fields);
            }
            return true;
        }

        public bool GetValue(int count, ref short alarmID, ref short alarmNumber, ref short causeAlarmID, ref short causeAlarmNumber,
            ref short severity, ref short year, ref short month, ref short day, ref short hour, ref short minute, ref short second,
            ref string alarmMessage, ref string causeAlarmMessage, ref string severityMessage, System.Text.Encoding encoding)
        {
            if (!HasValue || count < 1 || count > _Alarms.Count) { return false; }
            var f = _Alarms[count - 1];
            alarmID = S(f[0]); alarmNumber = S(f[1]); causeAlarmID = S(f[2]); causeAlarmNumber = S(f[3]); severity = S(f[4]);
            year = S(f[5]); month = S(f[6]); day = S(f[7]); hour = S(f[8]); minute = S(f[9]); second = S(f[10]);
            alarmMessage = Decode(f[11], encoding);
            causeAlarmMessage = Decode(f[12], encoding);
            severityMessage = Decode(f[13], encoding);
            return true;
        }

        static string Decode(string base64, System.Text.Encoding encoding) => base64 == "-" ? "" : encoding.GetString(Convert.FromBase64String(base64));
    }

    /// <summary>Current position of a motion group in the world frame (uf 0), a user frame, or the selected one (uf -1).</summary>
    public class DataCurPos : DataItem
    {
        readonly int _Group;
        readonly int _UF;
        string[] _Fields;

        internal DataCurPos(DataTable table, FRIF_DATA_TYPE type, int group, int uf) : base(table, type)
        {
            _Group = group;
            _UF = uf;
        }

        internal override bool Read()
        {
            _Fields = Table.Core.Request($"CURPOS {_Group} {_UF}");
            return _Fields != null && _Fields.Length == 29;
        }

        /// <summary>xyzwpr: 9 floats (X, Y, Z, W, P, R, E1–E3), config: 7 shorts, joint: 9 floats.</summary>
        public bool GetValue(ref Array xyzwpr, ref Array config, ref Array joint, ref short uf, ref short ut, ref short validC, ref short validJ)
        {
            if (!HasValue) { return false; }
            xyzwpr = _Fields.Take(9).Select(F).ToArray();
            config = _Fields.Skip(9).Take(7).Select(S).ToArray();
            joint = _Fields.Skip(16).Take(9).Select(F).ToArray();
            uf = S(_Fields[25]);
            ut = S(_Fields[26]);
            validC = S(_Fields[27]);
            validJ = S(_Fields[28]);
            return true;
        }
    }

    /// <summary>A task of the controller: its program, line, state (0 end, 1 paused, 2 running) and parent program.</summary>
    public class DataTask : DataItem
    {
        readonly int _TaskNo;
        string[] _Fields;

        internal DataTask(DataTable table, FRIF_DATA_TYPE type, int taskNo) : base(table, type)
        {
            _TaskNo = taskNo;
        }

        public int Index() => _TaskNo;

        internal override bool Read()
        {
            _Fields = Table.Core.Request($"TASK {_TaskNo}");
            return _Fields != null && _Fields.Length == 4;
        }

        public bool GetValue(ref string progName, ref short lineNumber, ref short state, ref string parentProgName, System.Text.Encoding encoding)
        {
            if (!HasValue) { return false; }
            progName = _Fields[0] == "-" ? "" : encoding.GetString(Convert.FromBase64String(_Fields[0]));
            lineNumber = S(_Fields[1]);
            state = S(_Fields[2]);
            parentProgName = _Fields[3] == "-" ? "" : encoding.GetString(Convert.FromBase64String(_Fields[3]));
            return true;
        }
    }

    /// <summary>Numeric registers R[start..end].</summary>
    public class DataNumReg : DataItem
    {
        readonly int _Start;
        readonly int _End;
        readonly Dictionary<int, object> _Values = new Dictionary<int, object>();

        internal DataNumReg(DataTable table, FRIF_DATA_TYPE type, int startIndex, int endIndex) : base(table, type)
        {
            _Start = startIndex;
            _End = endIndex;
        }

        internal override bool Read()
        {
            _Values.Clear();
            for (var i = _Start; i <= _End; i++)
            {
                var fields = Table.Core.Request($"NUMREG {i}");
                if (fields == null || fields.Length != 1) { return false; }
                _Values[i] = DataType == FRIF_DATA_TYPE.NUMREG_INT
                    ? (object)(int)Math.Round(double.Parse(fields[0], CultureInfo.InvariantCulture))
                    : float.Parse(fields[0], CultureInfo.InvariantCulture);
            }
            return true;
        }

        public bool GetValue(int index, ref object value)
        {
            if (!HasValue || !_Values.TryGetValue(index, out var v)) { return false; }
            value = v;
            return true;
        }
    }

    /// <summary>String registers SR[start..end].</summary>
    public class DataString : DataItem
    {
        readonly int _Start;
        readonly int _End;
        readonly Dictionary<int, string> _Values = new Dictionary<int, string>();

        internal DataString(DataTable table, FRIF_DATA_TYPE type, int startIndex, int endIndex) : base(table, type)
        {
            _Start = startIndex;
            _End = endIndex;
        }

        internal override bool Read()
        {
            _Values.Clear();
            for (var i = _Start; i <= _End; i++)
            {
                var fields = Table.Core.Request($"STRREG {i}");
                if (fields == null || fields.Length != 1) { return false; }
                _Values[i] = Table.Core.Text(fields[0]);
            }
            return true;
        }

        public bool GetValue(int index, ref string value)
        {
            if (!HasValue || !_Values.TryGetValue(index, out var v)) { return false; }
            value = v;
            return true;
        }
    }
}
