/*
 * Talks to a PLC over a TCP text protocol with CRLF-terminated commands. InitInner opens the
 * TcpClientEx, and each read or write builds an RDS or WRS command, sends it and parses the
 * space-separated reply. Reply codes starting with E are turned into exceptions. The public read
 * and write methods never throw; they catch the exception, store its message in LastErrMsg and
 * return false. In debug mode the connection counts as open and received data is not checked or
 * copied into the caller's list.
 */
#region Imports Directives
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
#endregion

namespace Ralvero.Common.Device
{
    public class PlcCommForHostLink : PlcCommBase
    {
        TcpClientEx Client { get; set; }
        public bool CommandLogSupport { get; set; }

        /// <summary>
        /// デフォルトポートを取得する
        /// </summary>
        public static int DefaultPort
        {
            get
            {
                return 8501;
            }
        }

        /// <summary>
        /// Synchronized locks on the instance, so connect, close and every send and receive on one
        /// object run one at a time.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
        protected override bool InitInner()
        {
            try {
                Client = new TcpClientEx(){
                    SendBufferSize = 1024 * 1024,
                    ReceiveBufferSize = 1024 * 1024,
                    IsDebug = IsDebug,
                    NewLine = "\r\n",
                    SendTimeout = SendTimeout,
                    ReceiveTimeout = ReceiveTimeout,
                };
                Client.Connect(HostName, Port).IfFalseThenException();
                return true;
            } catch (Exception ex) {
                // A failed connect calls Term with any exception from it suppressed, so the
                // half-made client is torn down; callers only see the false return and LastErrMsg.
                Skin.ExceptionIgnore(new Func<bool>(Term));
                LastErrMsg = ex.Message;
                return false;
            }
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
        protected override bool TermInner()
        {
            // Safe to call when no client exists; clearing Client makes IsOpen false afterwards.
            Client?.Close();
            Client = null;
            return true;
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
        void Send(string cmd)
        {
            try {
                // Unread bytes are discarded before sending so a stale reply is not taken as the
                // answer to this command.
                Client.ClearReceiveBuffer().IfFalseThenException();
                Client.Send(cmd, CommandLogSupport).IfFalseThenException();
            } catch {
                Log.Add("PlcCommForHostLink", "Send Error cmd=" + cmd, false);
                throw;
            }
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
        void Recv(out string res)
        {
            // res starts empty so the catch can log it even when the receive itself fails.
            res = "";
            try {
                Client.Recv(out res, CommandLogSupport).IfFalseThenException();
                // Any reply starting with E is an error; E0, E1, E2, E4, E5 and E6 get their own
                // messages, and any other such code, E3 for example, gets the generic one.
                if (res.StartsWith("E")) {
                    if (res == "E0") {
                        throw Exceptions.Plc(res + " デバイス番号異常");
                    } else if (res == "E1") {
                        throw Exceptions.Plc(res + " コマンド異常");
                    } else if (res == "E2") {
                        throw Exceptions.Plc(res + " プログラム未登録");
                    } else if (res == "E4") {
                        throw Exceptions.Plc(res + " 書き込み禁止");
                    } else if (res == "E5") {
                        throw Exceptions.Plc(res + " 本体エラー");
                    } else if (res == "E6") {
                        throw Exceptions.Plc(res + " コメントなし");
                    } else {
                        throw Exceptions.Plc(res + " エラー");
                    }
                }
            } catch {
                Log.Add("PlcCommForHostLink", "Recv Error res=" + res, false);
                throw;
            }
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
        void SendAndRecv(string cmd)
        {
            string res;
            SendAndRecv(cmd, out res);
        }

        /// <summary>
        /// Holding the instance lock across both steps keeps each command paired with its own reply
        /// when several threads share the object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
        void SendAndRecv(string cmd, out string res)
        {
            Send(cmd);
            Recv(out res);
        }

        protected override bool ReadInner(string device, int address, List<short> values)
        {
            try {
                CheckOpen();
                // The .S suffix asks for signed words; device DM, address 100 and 3 values give
                // "RDS DM100.S 3".
                var cmd = String.Format("RDS {0}.S {1}", GetDeviceName(device, address), values.Count);
                string res;
                SendAndRecv(cmd, out res);
                var resVs = res.Split(' ').ToList(x => x.ToShort());
                // In debug mode the reply is parsed but neither checked nor copied into values.
                if (!IsDebug) {
                    if (resVs.Count != values.Count) {
                        throw Exceptions.Plc("メモリ読み込み　受信データ異常");
                    }
                    values.Initialize(resVs);
                }
                return true;
            } catch (Exception ex) {
                LastErrMsg = String.Format("{0} Address={1} Count={2}", ex.Message, GetDeviceName(device, address), values.Count);
                return false;
            }
        }

        /// <summary>
        /// Reading several devices at once is not supported here and always fails with LastErrMsg
        /// set.
        /// </summary>
        protected override bool ReadInner(List<string> devices, List<int> addresses, List<short> values)
        {
            LastErrMsg = Exceptions.NotSupported().Message;
            return false;
        }

        protected override bool WriteInner(string device, int address, List<short> values)
        {
            try {
                CheckOpen();
                var cmd = String.Format("WRS {0}.S {1}", GetDeviceName(device, address), values.Count);
                // Each value is zero-padded to five digits, so 12 and -5 give "WRS DM100.S 2 00012
                // -00005".
                cmd += " " + values.ToList(x=>x.ToString("00000")).JoinStr(" ");
                SendAndRecv(cmd);
                return true;
            } catch (Exception ex) {
                LastErrMsg = String.Format("{0} Address={1} Count={2}", ex.Message, GetDeviceName(device, address), values.Count);
                return false;
            }
        }

        public override bool IsOpen
        {
            get
            {
                // A null Client means not connected even in debug mode; otherwise debug mode
                // always reports open.
                if (Client == null) {
                    return false;
                }
                if (IsDebug) {
                    return true;
                }
                return Client.Connected;
            }
        }

        protected override bool ReadBitInner(string device, int address, List<bool> values)
        {
            try {
                CheckOpen();
                var cmd = String.Format("RDS {0} {1}", GetDeviceName(device, address), values.Count);
                string res;
                SendAndRecv(cmd, out res);
                // Any token other than "0" counts as true.
                var resBs = res.Split(' ').ToList(x => x != "0");
                if (!IsDebug) {
                    if (resBs.Count != values.Count) {
                        throw Exceptions.Plc("ビットメモリ読み込み　受信データ異常");
                    }
                    values.Initialize(resBs);
                }
                return true;
            } catch (Exception ex) {
                LastErrMsg = String.Format("{0} Address={1} Count={2}", ex.Message, GetDeviceName(device, address), values.Count);
                return false;
            }
        }

        protected override bool WriteBitInner(string device, int address, List<bool> values)
        {
            try {
                CheckOpen();
                var cmd = String.Format("WRS {0} {1}", GetDeviceName(device, address), values.Count);
                cmd += " " + values.ToList(x=>x.To01Str()).JoinStr(" ");
                SendAndRecv(cmd);
                return true;
            } catch (Exception ex) {
                LastErrMsg = String.Format("{0} Address={1} Count={2}", ex.Message, GetDeviceName(device, address), values.Count);
                return false;
            }
        }

        /// <summary>
        /// B, VB and W addresses are written in lowercase hexadecimal and all others in decimal: W
        /// with 26 gives "W1a", DM with 26 gives "DM26".
        /// </summary>
        protected override string GetDeviceName(string device, int address)
        {
            var isHex = IsHexDevice(device);
            return device + address.ToString(isHex ? "x" : "d");
        }

        public static bool IsHexDevice(string device)
        {
            return device.EqualsAny("B", "VB", "W");
        }

        /// <summary>
        /// Throws if the connection is not open, so each read and write turns a closed link into
        /// LastErrMsg and a false return.
        /// </summary>
        void CheckOpen()
        {
            if (IsOpen) {
                return;
            }
            throw Exceptions.Plc("通信ポートがオープンしていません。");
        }

        internal override bool IsBitPacking
        {
            get
            {
                return false;
            }
        }
        
        /// <summary>
        /// PLCの Ethernet リンクユニットの IP アドレス、 HOSTLINK CPU
        /// </summary>
        public String HostName = "192.168.0.10";

        /// <summary>
        /// PLCの Ethernet リンクユニットのポート番号、 HOSTLINK CPU
        /// </summary>
        public int Port = DefaultPort;

        /// <summary>
        /// 送信タイムアウトを取得または設定します。
        /// </summary>
        public int SendTimeout { get; set; } = 2000;

        /// <summary>
        /// 受信タイムアウトを取得または設定します。
        /// </summary>
        public int ReceiveTimeout { get; set; } = 2000;
    }
}
