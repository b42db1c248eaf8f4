/*
 * Wraps a connection to a robot controller through the FRRJIf library. ConnectOrReconnect tears
 * down any previous Core and builds a new one. It then creates alarm, two current-position and
 * task wrappers against the new DataTable, plus an optional parts-number register, applies timeout
 * and port, and connects. RefreshAndGetData must follow a successful connect: it refreshes the
 * table once and reads every wrapper into a RobotData. ReadUO/ReadSDO and WriteUO/WriteSDO go
 * straight to Core for I/O signals. In debug mode no controller traffic happens: connect and
 * refresh are skipped, reads return random numbers and writes only log.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Text;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.NcLib;
using static Ralvero.Common.Data.Current;

namespace Ralvero.VALVARIO.KMLL.FanucRobot
{
    public class RobotDevice
    {
        /// <summary>
        /// Must be assigned, here or through the constructor, before IsDebug, IpAddr, PortNo or a
        /// connect is used, since those read through it without a null check.
        /// </summary>
        public IFanucRobotConfig Config { get; set; }

        public bool IsDebug => Config.IsDebug;
        public String IpAddr => Config.IpAddress;
        public int PortNo => Config.Port;
        /// <summary>
        /// Communication timeout in milliseconds
        /// </summary>
        public int Timeout { get; set; } = 5000;        //5 sec
        /// <summary>
        /// These wrappers are replaced on every ConnectOrReconnect so they stay bound to the
        /// DataTable of the current Core.
        /// </summary>
        private AlarmValue AlarmCurrent { get; set; } = new AlarmValue();
        private CurPosValue CurPosW1 { get; set; } = new CurPosValue();
        private CurPosValue CurPosU1 { get; set; } = new CurPosValue();
        private TaskValue Task1 { get; set; } = new TaskValue();

        /// <summary>
        /// Debug-mode overrides read by TaskValue.GetValue: the keys ProgName, Line, State and
        /// ParentProg replace its fixed debug values, and any other key is ignored there.
        /// </summary>
        public Dictionary<String, String> DebugKeys { get; } = new Dictionary<string, string>();

        /// <summary>
        /// A null config leaves Config unset, so it has to be assigned before the device is used.
        /// </summary>
        public RobotDevice(IFanucRobotConfig config = null)
        {
            if (config != null) { Config = config; }
        }

        /// <summary>
        /// Shift_JIS encoding handed to the Core constructor and to task reads; a fresh GetEncoding
        /// lookup happens on each access.
        /// </summary>
        public Encoding Encode => Encoding.GetEncoding("shift_jis");

        private FRRJIf.Core? Core { get; set; }

        public FRRJIf.DataTable? DataTable { get; private set; }

        public FRRJIf.DataString? DataString { get; private set; }
        public FRRJIf.DataNumReg? DataNumReg { get; private set; }

        public FRRJIf.DataNumReg? DataNumReg2 { get; private set; }

        /// <summary>
        /// Returns true only when the whole setup ran to the end and, outside debug mode,
        /// Core.Connect succeeded; on false the device is left destroyed, so callers can simply
        /// call it again to retry.
        /// </summary>
        public bool ConnectOrReconnect()
        {
            bool connected = false;
            Skin.ExceptionResult(() =>
                                 {
                                     // Destroy first so a reconnect never keeps the previous Core;
                                     // every entry below is then registered on the new DataTable.
                                     Destroy();
                                     Core = new FRRJIf.Core(Encode);
                                     if (Core is null) { Program.ThrowException("Core == null"); }

                                     DataTable = Core.DataTable;
                                     if (DataTable is null) { Program.ThrowException("DataTable == null"); }

                                     AlarmCurrent = AlarmValue.Init(this, "AlarmCurrent", FRRJIf.FRIF_DATA_TYPE.ALARM_CURRENT, 1, 0);
                                     CurPosW1 = CurPosValue.Init(this
                                        , "CurPosW1", FRRJIf.FRIF_DATA_TYPE.CURPOS, 1, 0);
                                     // Differs from CurPosW1 only in its last argument, which
                                     // comes from the configured robot version through GetUFNo
                                     // (15, 63 or -1).
                                     CurPosU1 = CurPosValue.Init(this
                                        , "CurPosU1", FRRJIf.FRIF_DATA_TYPE.CURPOS, 1, Config.RobotVersion.GetUFNo());
                                     // The parts-number register is added only when reading is
                                     // enabled, as one integer numeric register or one string
                                     // register; RegisterNo is passed as both bounds, so a single
                                     // register is covered.
                                     if (Config.RobotPartsNoConfig.ReadEnabled)
                                     {
                                         if (Config.RobotPartsNoConfig.RobotRegisterType == RobotRegisterType.Number)
                                         {
                                             DataNumReg = DataTable.AddNumReg(FRRJIf.FRIF_DATA_TYPE.NUMREG_INT
                                                             , Config.RobotPartsNoConfig.RegisterNo, Config.RobotPartsNoConfig.RegisterNo);
                                         }
                                         else
                                         {
                                             DataString = DataTable.AddString(FRRJIf.FRIF_DATA_TYPE.STRREG
                                                                              , Config.RobotPartsNoConfig.RegisterNo, Config.RobotPartsNoConfig.RegisterNo);
                                         }
                                     }
                                     Task1 = TaskValue.Init(this, "Task1", FRRJIf.FRIF_DATA_TYPE.TASK, 1);

                                     // A zero or negative Timeout or PortNo leaves the Core's own
                                     // setting untouched.
                                     if (Timeout > 0)
                                     {
                                         Core.TimeOutValue = Timeout;
                                     }
                                     if (PortNo > 0)
                                     {
                                         Core.PortNumber = PortNo;
                                     }
                                     // Debug mode never opens a connection and counts as
                                     // connected; a failed Connect leaves the lambda with
                                     // connected still false.
                                     if (!IsDebug)
                                     {
                                         if (!Core.Connect(IpAddr))
                                         {
                                             return;
                                         }
                                     }
                                     connected = true;
                                 }
                           );
            // Any early return inside the guarded block, or a failure before its last line, leaves
            // connected false, so the half-built Core and table are released here.
            if (connected.Not())
            {
                Destroy();
            }
            else
            {
                Program.AddLog(Current.TypeAndMethodName, ((object)(IpAddr, PortNo, Timeout, connected)).GetDump());
            }
            return connected;
        }

        /// <summary>
        /// Disconnect runs inside the guard so Core and DataTable are still cleared afterwards;
        /// with no Core the null-conditional makes the call a no-op.
        /// </summary>
        public void Destroy()
        {
            Skin.ExceptionResult(() =>
                                 {
                                     Core?.Disconnect();
                                 }
                         );
            Core = null;
            DataTable = null;
            Program.AddDetailLog(Current.TypeAndMethodName, "");
        }

        /// <summary>
        /// Requires a prior successful ConnectOrReconnect. In debug mode the IsDebug check
        /// short-circuits the Refresh call. The table is refreshed once before reading, so all four
        /// results come from the same refresh. Every alarm is logged, but only the first, or the
        /// default when the list is empty, goes into RobotData.
        /// </summary>
        public RobotData RefreshAndGetData()
        {
            if (this.Core is null) { Program.ThrowException("Core is not created."); }
            if ((IsDebug || DataTable.Refresh()).Not())
            {
                Program.ThrowException("DataTable.Refresh() Failed.");
            }
            List<AlarmValue.Result> alarms = AlarmCurrent.GetValues();
            CurPosValue.Result cpW1 = CurPosW1.GetValue();
            CurPosValue.Result cpU1 = CurPosU1.GetValue();
            TaskValue.Result t1 = Task1.GetValue();
            foreach (AlarmValue.Result alarm in alarms) { Program.AddDetailLog(TypeAndMethodName, alarm.ToLogString()); }
            Program.AddDetailLog(TypeAndMethodName, cpW1.ToLogString());
            Program.AddDetailLog(TypeAndMethodName, cpU1.ToLogString());
            Program.AddDetailLog(TypeAndMethodName, t1.ToLogString());

            return new RobotData(alarms.FirstOrDefault()
                       , cpW1
                       , cpU1
                       , t1);
        }

        public List<short> ReadUO(int startNo, int count)
        {
            return ReadXXX(startNo, count, IoType.UO);
        }

        /// <summary>
        /// Same read path as ReadUO, but logged at detail level because IsDetailLog is passed as
        /// true.
        /// </summary>
        public List<short> ReadSDO(int startNo, int count)
        {
            return ReadXXX(startNo, count, IoType.SDO, true);
        }

        /// <summary>
        /// Reads count consecutive signals starting at startNo. The lock on Core serializes
        /// concurrent reads on one device. Example in debug mode: ReadSDO(10, 3) yields three
        /// values from GetRandom(1, 100) without touching the controller.
        /// </summary>
        private List<short> ReadXXX(int startNo, int count, IoType type, bool IsDetailLog = false)
        {
            dt($"{nameof(ReadXXX)} Io={type} Start no={startNo} count={count}");
            if (Core is null) { Program.ThrowException("Core is not created."); }

            // Typed as Array because the library read methods take it by ref, and a ref argument
            // must match the parameter type exactly; it is turned back into shorts with
            // Cast<short> below.
            Array arr = new short[count];
            lock (Core)
            {
                if (IsDebug.Not())
                {
                    do
                    {
                        // A false result from a library read throws, so a normal return outside
                        // debug mode carries data from a successful call.
                        switch (type)
                        {
                            case IoType.SDI:
                                if (Core.ReadSDI(startNo, ref arr, count).Not()) { Program.ThrowException("ReadSDI fail"); }
                                break;
                            case IoType.UO:
                                if (Core.ReadUO(startNo, ref arr, count).Not()) { Program.ThrowException("ReadUO fail"); }
                                break;
                            case IoType.SDO:
                                if (Core.ReadSDO(startNo, ref arr, count).Not()) { Program.ThrowException("ReadSDO fail"); }
                                break;
                        }
                    } while (false);
                }
                else
                {
                    var temp = new short[count];
                    for (int i = 0; i < temp.Length; i++)
                    {
                        temp[i] = Utils.GetRandom((short)1, (short)100);
                    }
                    arr = temp;
                }
            }

            List<short> ret = arr.Cast<short>().ToList();
            dt($"{nameof(ReadXXX)} Io={type} End no={startNo} count={count} ret={ret.JoinStr(",")}");
            return ret;
            // Local helper that picks the detail or the normal log level from IsDetailLog.
            void dt(string msg)
            {
                if (IsDetailLog) { Program.AddDetailLog(Current.Method, msg); }
                else { Program.AddLog(Current.Method, msg); }
            }
        }

        public void WriteSDO(int startNo, List<short> values)
        {
            WriteXXX(startNo, values, IoType.SDO);
        }

        public void WriteUO(int startNo, List<short> values)
        {
            WriteXXX(startNo, values, IoType.UO);
        }

        /// <summary>
        /// Logs first, then in debug mode returns without writing. Otherwise the whole list goes
        /// out as one write of values.Count signals from startNo. A false result, or a type with no
        /// case here such as SDI, leaves result false and throws "WriteXXX fail".
        /// </summary>
        private void WriteXXX(int startNo, List<short> values, IoType type)
        {
            if (Core is null) { Program.ThrowException("Core is not created."); }

            Program.AddLog($"WriteXXX Io={type} Start no={startNo} values={values.JoinStr(",")}");
            if (IsDebug) { return; }

            var result = false;
            switch (type)
            {
                case IoType.SDO:
                    result = Core.WriteSDO(startNo, values.ToArray(), values.Count);
                    break;
                case IoType.RDO:
                    result = Core.WriteRDO(startNo, values.ToArray(), values.Count);
                    break;
                case IoType.SO:
                    result = Core.WriteSO(startNo, values.ToArray(), values.Count);
                    if (Core.WriteSO(startNo, values.ToArray(), values.Count).Not()) { Program.ThrowException("WriteSO fail"); }
                    break;
                case IoType.UO:
                    result = Core.WriteUO(startNo, values.ToArray(), values.Count);
                    if (Core.WriteUO(startNo, values.ToArray(), values.Count).Not()) { Program.ThrowException("WriteUO fail"); }
                    break;
            }
            if (result.Not()) { Program.ThrowException("WriteXXX fail"); }
            Program.AddLog($"WriteXXX Io={type} End no={startNo}");
        }

        /// <summary>
        /// Signal kinds used only inside this class; reads and writes each handle just a subset of
        /// them.
        /// </summary>
        internal enum IoType
        {
            SDI,
            SDO,
            RDI,
            RDO,
            SI,
            SO,
            UI,
            UO,
            GI,
            GO
        }
    }
}
