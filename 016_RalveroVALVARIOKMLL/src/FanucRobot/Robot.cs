/*
 * Drives one robot controller. Init stores the configuration and builds the RobotDevice and
 * FtpSeq, Open connects once the controller answers a ping, and RefreshLastData polls the device
 * into LastData, disconnecting when the ping or the data fails. IsConnect and LastData are the
 * shared state; ChangeStateToDisconnected resets both, and SetRobotStyleNoAndStart and the
 * parts-number read return early while IsConnect is false. SetRobotStyleNoAndStart signals a style
 * number through SDO outputs, or simulates it through DebugKeys in debug mode, then waits for
 * LastData to report Executing. Program listings and name lookup are forwarded to FtpSeq.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.NetworkInformation;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Threading;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.NcLib;

namespace Ralvero.VALVARIO.KMLL.FanucRobot
{
    /// <summary>
    /// ロボット制御
    /// </summary>
    public class Robot
    {
        /// <summary>
        /// Exposes the device's dictionary. In debug mode SetRobotStyleNoAndStartDebugAction writes
        /// "State", "ProgName" and "ParentProg" here, and the parts-number read takes
        /// "PartsNoRegister" from it.
        /// </summary>
        public Dictionary<string,string> DebugKeys => Device.DebugKeys;

        /// <summary>
        /// Pingのタイムアウト時間
        /// </summary>
        private TimeSpan PingTimeout
        {
            get { return 1.Sec(); }
        }

        /// <summary>
        /// 転送のタイムアウト時間
        /// </summary>
        private TimeSpan TransferTimeout
        {
            get { return 5.Sec(); }
        }

        /// <summary>
        /// ロボット設定
        /// </summary>
        public IFanucRobotConfig Config { get; private set; } = new FanucRobotConfigNull();

        /// <summary>
        /// ロボットクライアント
        /// </summary>
        private RobotDevice Device { get; set; } = new RobotDevice(null);

        /// <summary>
        /// 外部接続状態
        /// </summary>
        public bool IsConnect { get; private set; }

        /// <summary>
        /// デバッグ状態。
        /// </summary>
        public bool IsDebug => Config.IsDebug;

        /// <summary>
        /// One Ping instance is reused by every IsPingCompleted call.
        /// </summary>
        private Ping Ping { get; } = new Ping();

        /// <summary>
        /// 最終状態
        /// </summary>
        public RobotData LastData { get; private set; } = new RobotData();

        /// <summary>
        /// FTP転送機能
        /// </summary>
        private FtpSeq Ftp { get; set; } = new FtpSeq(new FanucRobotConfigNull());

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public Robot()
        {
        }
        /// <summary>
        /// Replaces Config, Device and Ftp together, so a new FtpSeq creates the configured temp
        /// directory. Returns false if any step throws.
        /// </summary>
        public bool Init(IFanucRobotConfig config)
        {
            Program.AddLog(Current.TypeAndMethodName);
            return Skin.ExceptionResult(() =>
            {
                Config = config;
                Device = new RobotDevice(config);
                // 5.Sec() gives 5000 ms for the device transfer timeout.
                Device.Timeout = TransferTimeout.TotalMilliseconds.ToInt();
                Ftp = new FtpSeq(Config);
            });
        }

        /// <summary>
        /// Only logs; it does not disconnect the device, which Close does.
        /// </summary>
        public bool Term()
        {
            Program.AddLog(Current.TypeAndMethodName);
            return true;
        }
        /// <summary>
        /// IsPingCompleted runs outside Skin.ExceptionResult, so whatever it raises reaches the
        /// caller; a failed ping returns false without touching the connection state.
        /// </summary>
        public bool Open()
        {
            // pingが通らなければ何もしない
            if (IsPingCompleted().Not()) return false;

            return Skin.ExceptionResult(() =>
            {
                ChangeStateToConnected();
                // Each successful connect forces a file list refresh, which resets FtpSeq's
                // one-hour throttle.
                if (IsConnect)
                {
                    UpdateFtpFileList(true);
                }

                Program.AddLog(Current.TypeAndMethodName);
            });
        }
        public bool Close()
        {
            return Skin.ExceptionResult(ChangeStateToDisconnected);
        }

        /// <summary>
        /// 最終状態を更新
        /// </summary>
        public void RefreshLastData()
        {
            // LastData is replaced only by a fully valid snapshot. A failed ping, an invalid
            // snapshot or any exception disconnects, which resets LastData to an empty RobotData.
            // While disconnected with a reachable controller the method returns and leaves
            // LastData as it is.
            try
            {
                if (IsPingCompleted().Not())
                {
                    ChangeStateToDisconnected();
                    return;
                }

                if (IsConnect.Not())
                    return;

                var data = Device.RefreshAndGetData();
                if (data.Valid.Not())
                {
                    // The dump lists which of the four parts failed validation before the catch
                    // below disconnects.
                    Program.ThrowException("Data is invalid. " + new
                        {
                            data.Valid,
                            Alarm = data.Alarm.Valid,
                            CurPosW = data.CurPosW.Valid,
                            CurPosU = data.CurPosU.Valid,
                            Task = data.Task.Valid
                        }.GetDump()
                    );
                }

                LastData = data;
            }
            catch (Exception ex)
            {
                ex.SetErr();
                // ExceptionIgnore keeps a failure while destroying the device from leaving this
                // method.
                Skin.ExceptionIgnore(ChangeStateToDisconnected);
            }
        }

        /// <summary>
        /// Synchronized locks on the instance, so the device teardown, the LastData reset and the
        /// IsConnect flag change as one step against other callers of this method.
        /// </summary>
        [MethodImpl(MethodImplOptions.Synchronized)]
        private void ChangeStateToDisconnected()
        {
            Device.Destroy();
            LastData = new RobotData();
            IsConnect = false;
        }

        private void ChangeStateToConnected()
        {
            // IsConnect simply mirrors the result of ConnectOrReconnect; there is no further check
            // here.
            IsConnect = Device.ConnectOrReconnect();
        }

        private bool IsPingCompleted()
        {
            // In debug mode the loopback address is pinged instead of the configured one.
            var ipAdr = Config.IsDebug ? "127.0.0.1" : Config.IpAddress;
            if (ipAdr.IsNullOrEmpty())
            {
                Program.ThrowException("Not set IP address.");
            }

            // PingTimeout is 1 s, passed as 1000 ms.
            var reply = Ping.Send(ipAdr, PingTimeout.TotalMilliseconds.ToInt());
            if (reply?.Status != IPStatus.Success)
            {
                // Timeouts are not logged; other non-success statuses are written to the detail
                // log with the address.
                if (reply?.Status != IPStatus.TimedOut)
                {
                    Program.AddDetailLog(Current.TypeAndMethodName, $"Ping {ipAdr} : {reply?.Status}");
                }
            }

            // A null reply also counts as failure.
            return reply?.Status == IPStatus.Success;
        }

        /// <summary>
        /// 指定機種NOのPRGを実行する。
        /// 数値はDOのMain_Prog_Task_Number準拠。
        /// </summary>
        /// <param name="styleNo">機種NO</param>
        /// <returns></returns>
        public bool SetRobotStyleNoAndStart(int styleNo)
        {
            // While disconnected it returns true without sending anything.
            if (IsConnect.Not()) return true;

            var isStartAction = IsDebug.Not()
                ? SetRobotStyleNoAndStartInner(styleNo)
                : SetRobotStyleNoAndStartDebugAction(styleNo);

            if (isStartAction.Not())
            {
                Program.AddLog("SetRobotStyleNoAndStart fail");
                return false;
            }

            // Polls LastData every 100 ms until the task state reads Executing. The loop never
            // calls RefreshLastData itself, so it sees a change only if something else refreshes
            // LastData meanwhile. Without Executing it stops once counter passes RetryCount, that
            // is after 51 polls, about 5.1 s, and returns false. A state outside 0..2 throws out
            // of FromStateNum.
            var counter = 0;
            var execType = ProgramExecTypeMixin.FromStateNum(LastData.Task.State);
            var isExecStart = false;
            while (isExecStart.Not() || execType != ProgramExecType.Executing)
            {
                try
                {
                    execType = ProgramExecTypeMixin.FromStateNum(LastData.Task.State);
                    if (execType == ProgramExecType.Executing)
                    {
                        isExecStart = true;
                    }
                    counter++;
                    if (isExecStart.Not() && counter > RetryCount)
                    {
                        Program.AddLog("SetRobotStyleNoAndStart ExecTimeout");
                        break;
                    }
                }
                finally
                {
                    Thread.Sleep(100);
                }
            }

            return isStartAction && isExecStart;
        }

        private int RetryCount => 50;

        /// <summary>
        /// Requires the first UO to be nonzero, then sends the style number as eight bits, least
        /// significant first, on the SDOs starting at 9. Example: styleNo 5 gives 1,0,1,0,0,0,0,0,
        /// and bits above the eighth are ignored, so 261 sends the same pattern. SDO 18 is set to 1
        /// around the bit write and dropped to 0 afterwards. The UO read starting at 11 is only
        /// logged, so the result is true whenever nothing throws.
        /// </summary>
        private bool SetRobotStyleNoAndStartInner(int styleNo)
        {
            return Skin.Log($"{Current.TypeName} SetRobotStyleNoAndStart styleNo={styleNo}", () =>
            {
                try
                {
                    const int cmdEnblPlcNo = 1;
                    var cmdEnblStates = Device.ReadUO(cmdEnblPlcNo, 1);
                    Program.AddLog($"ReadUO Start={cmdEnblPlcNo} Result=" + cmdEnblStates.JoinStr(","), logMessage: false);

                    if (cmdEnblStates.First() == 0)
                    {
                        Program.ThrowException($"CMDENBL OFF");
                    }

                    var styleNoList = new List<short>();
                    for (var i = 0; i < 8; i++)
                    {
                        styleNoList.Add((short)((styleNo >> i) & 1));
                    }

                    const int cmdStateStart = 9;
                    // The style bits are cleared before SDO 18 is raised, and only then is the new
                    // pattern written.
                    Device.WriteSDO(cmdStateStart, new List<short>() { 0, 0, 0, 0, 0, 0, 0, 0 });

                    const int startStopPlcNo = 18;
                    Device.WriteSDO(startStopPlcNo, new List<short>() { 1 });
                    Device.WriteSDO(cmdStateStart, styleNoList);
                    Thread.Sleep(100);
                    PulseWriteSDO(startStopPlcNo, new List<short>() { 0 });
                    Thread.Sleep(50);

                    // ロボットからの反応を確認
                    const int rcvStartNo = 11;
                    var receiveResult = Device.ReadUO(rcvStartNo, count: 8);
                    Program.AddLog($"ReadUO Start={rcvStartNo} Result=" + receiveResult.JoinStr(","), logMessage: false);

                    return true;
                }
                catch (Exception ex)
                {
                    ex.SetErr();
                    return false;
                }
            });
        }

        /// <summary>
        /// プログラムを実行したことにする。
        /// </summary>
        /// <param name="styleNo"></param>
        /// <returns></returns>
        private bool SetRobotStyleNoAndStartDebugAction(int styleNo)
        {
            // Returns true at once and changes DebugKeys on a background task: "State" goes to
            // "0", after 1 s the program names are set and "State" goes to "2", and after another
            // 10 s it goes back to "0". The values follow FromStateNum's numbering.
            DebugKeys["State"] = "0";
            Ralvero.Common.Data.AsyncWork.StartNow(() =>
            {
                Thread.Sleep(1000);
                DebugKeys["ProgName"] = GetDebugPrgNameForStyle(styleNo);
                DebugKeys["ParentProg"] = GetDebugPrgNameForStyle(styleNo);
                DebugKeys["State"] = "2";
                Thread.Sleep(10000);
                DebugKeys["State"] = "0";
            });
            return true;
        }

        private string GetDebugPrgNameForStyle(int styleNo)
        {
            // Two-digit zero padding: 3 gives "STYLE_PRG_03" and 123 gives "STYLE_PRG_123".
            return $"STYLE_PRG_{styleNo:00}";
        }

        /// <summary>
        /// ビットを読む場合に使います
        /// UO ※周辺機器と交信するための仮想的なPLCのビット信号レジスタです。外部出力信号をロボットから
        /// 外部機器に転送するために使用。
        /// </summary>
        /// <returns></returns>
        public List<short> ReadUO(int startNo, int count)
        {
            return Device.ReadUO(startNo, count);
        }

        /// <summary>
        /// SDO ※周辺機器と交信するための仮想的なPLCのビット信号レジスタです。外部出力信号を
        /// ロボット側から使用するために使用します。出力命令を発行すると、その値がPLCの入力信号に
        /// 取込まれます。
        /// </summary>
        /// <returns></returns>
        public List<short> ReadSDO(int startNo, int count)
        {
            return Device.ReadSDO(startNo, count);
        }

        /// <summary>
        /// SDOに書き込みます
        /// </summary>
        /// <param name="startNo"></param>
        /// <param name="values"></param>
        public void WriteSDO(int startNo, List<short> values)
        {
            Device.WriteSDO(startNo, values);
        }

        /// <summary>
        /// PartsNoのレジスタ値を文字列で返す
        /// </summary>
        /// <returns></returns>
        public string GetPartsNoRegisterValue()
        {
            var partsConfig = Config.RobotPartsNoConfig;
            return GetPartsNoRegisterValueInner(partsConfig);
        }

        /// <summary>
        /// Reads an arbitrary register with reading forced on and logs through AddLog instead of
        /// the detail log.
        /// </summary>
        public string GetPartsNoRegisterValueForDebug(bool isNumber, int registerNo)
        {
            var partsConfig = new RobotPartsNoConfig()
            {
                ReadEnabled = true,
                RobotRegisterType = isNumber ? RobotRegisterType.Number : RobotRegisterType.String,
                RegisterNo = registerNo,
            };
            return GetPartsNoRegisterValueInner(partsConfig, false);
        }

        /// <summary>
        /// Returns "" when reading is disabled, when disconnected, when no debug value is set and
        /// on any failure, so an empty result does not tell these cases apart.
        /// </summary>
        private string GetPartsNoRegisterValueInner(RobotPartsNoConfig partsConfig, bool isDetailLog = true)
        {
            if (partsConfig.ReadEnabled.Not())
            {
                return "";
            }

            if (IsConnect.Not())
            {
                return "";
            }

            try
            {
                WriteLog(Current.Method, $"Start Type={partsConfig.RobotRegisterType} No={partsConfig.RegisterNo}");

                // The number branch fills result through the ref argument; a failed GetValue
                // throws, which the catch turns into "".
                object result = new object();
                if (Config.IsDebug.Not())
                {
                    if (partsConfig.RobotRegisterType == RobotRegisterType.Number)
                    {
                        if (Device.DataNumReg.GetValue(partsConfig.RegisterNo, ref result).Not())
                        {
                            Program.ThrowException($"DataNumReg.GetValue fail index={partsConfig.RegisterNo}");
                        }
                        WriteLog(Current.Method, $"DataNumReg.GetValue Result={result}");
                    }
                    else
                    {
                        var value = "";
                        if (Device.DataString.GetValue(partsConfig.RegisterNo, ref value).Not())
                        {
                            Program.ThrowException($"DataString.GetValue fail index={partsConfig.RegisterNo}");
                        }
                        WriteLog(Current.Method, $"DataString.GetValue Result={value}");
                        result = value;
                    }

                    WriteLog(Current.Method, $"End Result={result}");
                }
                else
                {
                    // In debug mode the register is not read; the value comes from DebugKeys, or
                    // "" if the key is absent.
                    if (DebugKeys.ContainsKey("PartsNoRegister").Not())
                    {
                        result = "";
                    }
                    else
                    {
                        result = DebugKeys["PartsNoRegister"];
                    }
                }

                return result.ToString();
            }
            catch (Exception ex)
            {
                ex.SetErr();
                return "";
            }

            // Chooses the detail log or the ordinary log according to isDetailLog.
            void WriteLog(string method, string msg)
            {
                if (isDetailLog)
                {
                    Program.AddDetailLog(method, msg);
                    return;
                }
                Program.AddLog(method, msg, false);
            }
        }

        public string FixPrgName(string prgNo)
        {
            return Ftp.FixPrgName(prgNo);
        }

        public string[] GetPrg(string prgName)
        {
            return Ftp.GetPrg(prgName);
        }
        public void UpdateFtpFileList(bool forceUpdate = false)
        {
            Ftp.UpdateFtpFileList(forceUpdate);
        }

        /// <summary>
        /// Copies the world-frame and user-frame positions from LastData; after a disconnect these
        /// come from the empty RobotData.
        /// </summary>
        public HandlingRobotData CreateHandlingRobotData()
        {
            return new HandlingRobotData()
            {
                WorldX = LastData.CurPosW.HandRobotAxisX,
                WorldY = LastData.CurPosW.HandRobotAxisY,
                WorldZ = LastData.CurPosW.HandRobotAxisZ,
                WorldW = LastData.CurPosW.HandRobotAxisW,
                WorldP = LastData.CurPosW.HandRobotAxisP,
                WorldR = LastData.CurPosW.HandRobotAxisR,
                World1 = LastData.CurPosW.AddAxis1,
                World2 = LastData.CurPosW.AddAxis2,
                World3 = LastData.CurPosW.AddAxis3,
                UserX = LastData.CurPosU.HandRobotAxisX,
                UserY = LastData.CurPosU.HandRobotAxisY,
                UserZ = LastData.CurPosU.HandRobotAxisZ,
                UserW = LastData.CurPosU.HandRobotAxisW,
                UserP = LastData.CurPosU.HandRobotAxisP,
                UserR = LastData.CurPosU.HandRobotAxisR,
                User1 = LastData.CurPosU.AddAxis1,
                User2 = LastData.CurPosU.AddAxis2,
                User3 = LastData.CurPosU.AddAxis3,
            };
        }

        /// <summary>
        /// Writes the values, holds them for 100 ms, then writes the same number of zeros. Example:
        /// {1,1} is followed by {0,0}; called with {0}, both writes are 0.
        /// </summary>
        private void PulseWriteSDO(int startNo, List<short> values)
        {
            Skin.Log($"PulseWriteSDO Start={startNo} values={values.JoinStr(",")}", () =>
            {
                Device.WriteSDO(startNo, values);
                Thread.Sleep(100);
                Device.WriteSDO(startNo, values.Select(x => (short)0).ToList());
            });
        }
    }
}
