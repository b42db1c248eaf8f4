/*
 * Drives a PLC over UDP using MEMOBUS frames. InitInner creates and connects the UdpClientEx. Each
 * read or write override checks that the port is open, builds a command object for the device type
 * and hands it to SendAndRecv. SendAndRecv calls Send, which wraps the command's arguments in a
 * MemobusFrame behind a 12-byte MemobusHeader. It then calls Recv, which polls for the reply,
 * checks it and appends its payload to the command's Results for the command to decode. SerialNum
 * is shared by Send and Recv to match a reply to its request, and a receive timeout sets
 * HasRecvTimeout, which keeps IsOpen false until TermInner or InitInner clears it.
 */
using Ralvero.Common.Data;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Runtime.CompilerServices;

namespace Ralvero.Common.Device
{
    /// <summary>
    /// 通信方式にMEMOBUSを使用するPLCのプロトコルの実装クラス。
    /// </summary>
    public class PlcCommForMemobus : PlcCommBase
    {
        /// <summary>接続先ホスト名。IPアドレスも可。</summary>
        public string HostName { get; set; } = "192.168.1.1";
        /// <summary>接続先ポート番号。</summary>
        public int Port { get; set; } = DefaultPort;
        /// <summary>ローカルポート番号。</summary>
        public int LocalPort { get; set; } = DefaultPort;
        /// <summary>送信タイムオーバー時間（単位：ms）。</summary>
        public int SendTimeout { get; set; } = 2000;
        /// <summary>受信タイムオーバー時間（単位：ms）。</summary>
        public int ReceiveTimeout { get; set; } = 2000;

        /// <summary>UDP通信クライアント。</summary>
        private UdpClientEx Client { get; set; }

        /// <summary>送信コマンドのログ出力機能をサポートする（デバッグ用）。</summary>
        public bool CommandLogSupport { get; set; }

        /// <summary>ユニットID(デフォルト0)。</summary>
        public byte UnitId { get; set; }

        // ----------------------------------------------------------------

        /// <summary>デフォルトのＵＤＰポート番号。</summary>
        public static int DefaultPort { get { return 2000; } }
        /// <summary>受信タイムオーバーフラグ</summary>
        private bool HasRecvTimeout { get; set; }

        // ----------------------------------------------------------------

        /// <summary>通信ポートをオープンする。</summary>
        [MethodImplAttribute(MethodImplOptions.Synchronized)]
        protected override bool InitInner()
        {
            // Synchronized locks this instance, so opening cannot interleave with TermInner or
            // with an exchange in progress. The timeout flag is reset so that IsOpen depends only
            // on the new connection.
            try
            {
                Log.Add(nameof(PlcCommForMemobus), "InitInner " + new { HostName, Port, LocalPort, UnitId }.GetDump());
                // 初期化...
                HasRecvTimeout = false;
                // 通信部の生成...
                Client = new UdpClientEx();
                // The client's debug flag is copied from this instance. The command objects and
                // Recv later read it back through Client.IsDebug to fake replies.
                Client.IsDebug = IsDebug;
                Client.NewLine = "";
                Client.SendBufferSize = 1048576;
                Client.ReceiveBufferSize = 1048576;
                // Both timeouts are taken from the properties at open time, so changing
                // ReceiveTimeout or SendTimeout later has no effect until the next InitInner. Recv
                // uses Client.ReceiveTimeout as its polling limit.
                Client.ReceiveTimeout = ReceiveTimeout;
                Client.SendTimeout = SendTimeout;
                // A false from Connect is turned into an exception by IfFalseThenException, so the
                // catch below handles it like any other setup error.
                Client.Connect(HostName, Port, LocalPort).IfFalseThenException("接続に失敗");
                // シリアル番号から初期化...
                SerialNum = 0;
                // Reaching here means Connect succeeded and SerialNum was reset to 0, which is the
                // value Recv expects in the header of the first reply after each open.
                return true;
            }
            catch (Exception ex)
            {
                // Term is passed to Skin.ExceptionIgnore before the message is stored. Returning
                // false tells the caller that the open failed, with the reason in LastErrMsg.
                Skin.ExceptionIgnore(Term);
                LastErrMsg = ex.Message;
                return false;
            }
        }

        /// <summary>通信ポートをクローズする。</summary>
        [MethodImplAttribute(MethodImplOptions.Synchronized)]
        protected override bool TermInner()
        {
            // The null-conditional Close lets TermInner run on a port that was never opened.
            // Clearing the flag means a stale timeout does not carry over to the next open.
            HasRecvTimeout = false;
            Client?.Close();
            Client = null;
            return true;
        }

        /// <summary>メモリを読む。</summary>
        protected override bool ReadInner(string device, int address, List<short> values)
        {
            List<short> getValues;
            try
            {
                // CheckOpen throws when there is no client or an earlier receive timeout occurred,
                // so the request never reaches the network in those states.
                CheckOpen();
                getValues = new List<short>();
                switch (device)
                {
                // The length of values sets how many words are requested. IW maps to the
                // input-register read and MW to the holding-register read, and any other name is
                // rejected before anything is sent. The address is cast to ushort, so 65536 would
                // be sent as 0.
                case "IW":
                {
                    var cmd = new ReadInputRegistersCommand
                    {
                        IsDebug = Client.IsDebug,
                        Addr = (ushort)address,
                        Num = (ushort)values.Count
                    };
                    // SendAndRecv fills cmd.Results with the reply payload. GetValuesWord then
                    // checks that it holds exactly two bytes per requested word and decodes each
                    // pair big-endian.
                    SendAndRecv(cmd);
                    getValues = cmd.GetValuesWord();
                }
                break;
                case "MW":
                {
                    var cmd = new ReadHoldingRegistersCommand
                    {
                        IsDebug = Client.IsDebug,
                        Addr = (ushort)address,
                        Num = (ushort)values.Count
                    };
                    SendAndRecv(cmd);
                    getValues = cmd.GetValuesWord();
                }
                break;
                default:
                    throw Exceptions.Plc("IW,MWデバイスのみ指定可能です。");
                }
                // In debug mode the count check and the copy are skipped, so values keeps what the
                // caller passed in.
                if (!IsDebug)
                {
                    if (getValues.Count != values.Count)
                    {
                        throw Exceptions.Plc("メモリ読み込み　受信データ異常");
                    }
                    // values is filled only after the counts match, so a short reply throws before
                    // the caller's list is touched.
                    values.Initialize(getValues);
                }
                return true;
            }
            catch (Exception ex)
            {
                // Every failure ends here. The message gets the device name and the count, for
                // example "Address=MW100 Count=4", and the method returns false instead of
                // throwing.
                LastErrMsg = $"{ex.Message} Address={GetDeviceName(device, address)} Count={values.Count}";
                return false;
            }
        }

        /// <summary>複数アドレスを個別で読む。</summary>
        protected override bool ReadInner(List<string> devices, List<int> addresses, List<short> values)
        {
            // Reading several separate addresses is not supported by this protocol class, so this
            // always fails with the NotSupported message.
            LastErrMsg = Exceptions.NotSupported().Message;
            return false;
        }

        /// <summary>メモリへ書き込む。</summary>
        protected override bool WriteInner(string device, int address, List<short> values)
        {
            try
            {
                CheckOpen();
                // Only MW can be written as words; IW and every other name are rejected.
                if (device != "MW")
                {
                    throw Exceptions.Plc("MWデバイスのみ指定可能です。");
                }
                var cmd = new WriteRegistersCommand
                {
                    IsDebug = Client.IsDebug,
                    Addr = (ushort)address
                };
                // SetValues takes the words to write. After the exchange, GetWriteInfo returns the
                // address and count from the reply, and each must equal what was sent. Otherwise
                // the write is reported as failed even though a reply arrived.
                cmd.SetValues(values);
                SendAndRecv(cmd);
                ushort addr;
                ushort num;
                cmd.GetWriteInfo(out addr, out num);
                if (addr != cmd.Addr)
                {
                    throw Exceptions.Plc($"指定アドレスに書き込めませんでした。{cmd.Addr}=>{addr}");
                }
                if (num != cmd.Num)
                {
                    throw Exceptions.Plc($"指定個数を書き込めませんでした。{cmd.Num}=>{num}");
                }
                return true;
            }
            catch (Exception ex)
            {
                LastErrMsg = $"{ex.Message} Address={GetDeviceName(device, address)} Count={values.Count}";
                return false;
            }
        }

        /// <summary>通信ポートはオープンしているか？</summary>
        public override bool IsOpen
        {
            // The checks run in order. No client means closed, and debug mode always reports open
            // so it works without a device. A past receive timeout reports closed even if the
            // socket still reports connected. Otherwise the client's Connected state decides.
            get
            {
                if (Client == null)
                {
                    return false;
                }
                if (IsDebug)
                {
                    return true;
                }
                if (HasRecvTimeout)
                {
                    // 一度でもタイムオーバが出ていればアクセス不能とする
                    return false;
                }
                return Client.Connected;
            }
        }

        /// <summary>メモリを読む(ビット)。</summary>
        protected override bool ReadBitInner(string device, int address, List<bool> values)
        {
            List<bool> getValues;
            try
            {
                CheckOpen();
                getValues = new List<bool>();
                switch (device)
                {
                // IB maps to the input-bit read and MB to the coil read. values.Count sets the
                // number of bits; for example, 10 bits come back as 2 bytes that GetValuesBit
                // unpacks LSB first.
                case "IB":
                {
                    var cmd = new ReadInputBitsCommand
                    {
                        IsDebug = Client.IsDebug,
                        Addr = (ushort)address,
                        Num = (ushort)values.Count
                    };
                    SendAndRecv(cmd);
                    getValues = cmd.GetValuesBit();
                }
                break;
                case "MB":
                {
                    var cmd = new ReadCoilsCommand
                    {
                        IsDebug = Client.IsDebug,
                        Addr = (ushort)address,
                        Num = (ushort)values.Count
                    };
                    SendAndRecv(cmd);
                    getValues = cmd.GetValuesBit();
                }
                break;
                default:
                    throw Exceptions.Plc("IB,MBデバイスのみ指定可能です。");
                }
                if (!IsDebug)
                {
                    if (getValues.Count != values.Count)
                    {
                        throw Exceptions.Plc("メモリ読み込み　受信データ異常");
                    }
                    values.Initialize(getValues);
                }
                return true;
            }
            catch (Exception ex)
            {
                LastErrMsg = $"{ex.Message} Address={GetDeviceName(device, address)} Count={values.Count}";
                return false;
            }
        }

        /// <summary>メモリへ書き込む(ビット)。</summary>
        protected override bool WriteBitInner(string device, int address, List<bool> values)
        {
            try
            {
                CheckOpen();
                // Only MB can be written as bits. As in WriteInner, IB and other names are
                // rejected before anything is sent.
                if (device != "MB")
                {
                    throw Exceptions.Plc("MBデバイスのみ指定可能です。");
                }
                var cmd = new WriteCoilsCommand
                {
                    IsDebug = Client.IsDebug,
                    Addr = (ushort)address
                };
                cmd.SetValues(values);
                SendAndRecv(cmd);
                ushort addr;
                ushort num;
                // The reply's address and count must match the request; a mismatch in either makes
                // the write fail with both values in the message.
                cmd.GetWriteInfo(out addr, out num);
                if (addr != cmd.Addr)
                {
                    throw Exceptions.Plc($"指定アドレスに書き込めませんでした。{cmd.Addr}=>{addr}");
                }
                if (num != cmd.Num)
                {
                    throw Exceptions.Plc($"指定個数を書き込めませんでした。{cmd.Num}=>{num}");
                }
                return true;
            }
            catch (Exception ex)
            {
                LastErrMsg = $"{ex.Message} Address={GetDeviceName(device, address)} Count={values.Count}";
                return false;
            }
        }

        /// <summary>デバイス名/アドレスを取得する。</summary>
        protected override string GetDeviceName(string device, int address)
        {
            // The name and number are joined without a separator, so "MB" and 12 give "MB12". Here
            // it builds the Address part of the error messages.
            return device + address;
        }

        /// <summary>該当デバイスか？</summary>
        public static bool IsHexDevice(string device)
        {
            // Returns true for "IB" and "MB" and false for every other name, including the word
            // devices IW and MW.
            return device.EqualsAny("IB", "MB");
        }

        /// <summary>通信ポートをオープンしているかチェックする。オープンしていなければ例外を投げる。</summary>
        private void CheckOpen()
        {
            // This relies on IsOpen, so in debug mode it passes whenever a client exists.
            if (IsOpen)
            {
                return;
            }
            throw Exceptions.Plc("通信ポートがオープンしていません。");
        }

        /// <summary>ビットパッキングを使用するか？</summary>
        internal override bool IsBitPacking { get { return false; } }

        // --------------------------------------------------------------------

        /// <summary>シリアル番号</summary>
        private byte SerialNum { get; set; }

        /// <summary>送信して応答を受信する。</summary>
        [MethodImplAttribute(MethodImplOptions.Synchronized)]
        private void SendAndRecv(MemobusCmdBase cmd)
        {
            // Synchronized locks this instance for the whole exchange, so one thread cannot read
            // another thread's reply. SerialNum flips only after Recv returns: 0 becomes 0xFF and
            // anything else becomes 0, giving 0, 0xFF, 0, and so on. If Send or Recv throws, the
            // flip is skipped and the next request reuses the same number.
            Send(cmd);
            Recv(cmd);
            SerialNum = (SerialNum == 0) ? (byte)0xFF : (byte)0;
        }

        /// <summary>MEMOBUSコマンドを送信する。</summary>
        [MethodImplAttribute(MethodImplOptions.Synchronized)]
        private void Send(MemobusCmdBase cmd)
        {
            // CpuNum carries UnitId in its upper four bits. The shifted value is cast to byte, so
            // UnitId 1 gives 0x10 and UnitId 0x12 gives 0x20 because the high bits are dropped.
            var memo = new MemobusFrame
            {
                MFC = cmd.MFC,
                SFC = cmd.SFC,
                CpuNum = (byte)(UnitId << 4)
            };
            memo.Payload.AddRange(cmd.GetArgs());
            // The frame Length excludes its own two bytes. For a read command the payload is 4
            // bytes, so AllLength is 5 + 4 = 9 and Length is 7, plus any GetAddLength extra.
            memo.Length = (ushort)((memo.AllLength - 2) + cmd.GetAddLength());

            // The header Length counts the whole datagram, 12 + 9 = 21 in the read example.
            // CmdType 0x11 is the send type named in MemobusHeader's field comment, and both
            // channels are 0.
            var header = new MemobusHeader
            {
                Length = (ushort)(MemobusHeader.HeaderLen + memo.AllLength),
                CmdType = (byte)0x11,
                DstCh = (byte)0x00,
                SrcCh = (byte)0x00,
                SerialNum = SerialNum,
            };

            var sendBytes = new List<byte>();
            sendBytes.AddRange(header.ToBytes());
            sendBytes.AddRange(memo.ToBytes());

            try
            {
                // Stale bytes are discarded before sending so that Recv does not pick up an old
                // reply. A false from either call becomes an exception, which is logged with the
                // frame in hex and rethrown unchanged.
                Client.ClearReceiveBuffer().IfFalseThenException();
                Client.Send(sendBytes, CommandLogSupport).IfFalseThenException();
            }
            catch
            {
                Log.Add(nameof(PlcCommForMemobus), "Send Error cmd=" + sendBytes.ToHexStr());
                throw;
            }
        }

        /// <summary>MEMOBUSコマンドの応答を受信する。</summary>
        [MethodImplAttribute(MethodImplOptions.Synchronized)]
        private void Recv(MemobusCmdBase cmd)
        {
            // Polls until Client.ReceiveTimeout milliseconds have passed, sleeping 1 ms while
            // nothing is available. In debug mode the availability check is skipped so fixed bytes
            // can stand in for a reply.
            var sw = Stopwatch.StartNew();
            var recvBytesAll = new List<byte>();
            try
            {
                while (sw.ElapsedMilliseconds < Client.ReceiveTimeout)
                {
                    if (Client.Available <= 0 && !Client.IsDebug)
                    {
                        TimeSpanEx.Sleep(1.MSec());
                        continue;
                    }

                    // ヘッダー受信...
                    List<byte> recvHeader = new List<byte>();
                    // The header is read first because its Length field tells how many frame bytes
                    // follow.
                    Client.Recv(out recvHeader, MemobusHeader.HeaderLen, CommandLogSupport).IfFalseThenException();
                    if (Client.IsDebug)
                    {
                        // In debug mode fixed hex bytes are appended as the header, and the header
                        // checks below are skipped.
                        recvHeader.AddRange("190000000000130000000000".HexStrToBytes());
                    }
                    recvBytesAll.AddRange(recvHeader);
                    var header = new MemobusHeader();
                    header.FromBytes(recvHeader);
                    if (!Client.IsDebug)
                    {
                        // A reply must have CmdType 0x19, a Length between 12 and 4096 and the
                        // SerialNum sent with the request. Any mismatch throws without setting
                        // HasRecvTimeout, so the port stays usable.
                        if (header.CmdType != (byte)0x19)
                        {
                            throw Exceptions.Plc($"受信したコマンドタイプが異常です。{header.CmdType}");
                        }
                        if (header.Length < MemobusHeader.HeaderLen || header.Length > 4096)
                        {
                            throw Exceptions.Plc($"受信したデータ長が異常です。{header.Length}");
                        }
                        if (header.SerialNum != SerialNum)
                        {
                            throw Exceptions.Plc($"送信コマンドに対する受信データではありません。{SerialNum:X2}!={header.SerialNum:X2}");
                        }
                    }

                    // メモバスデータ受信...
                    int memoLen = header.Length - MemobusHeader.HeaderLen;
                    List<byte> recvMemo;
                    // The body size is the header Length minus 12; for example, 21 gives 9 frame
                    // bytes.
                    Client.Recv(out recvMemo, memoLen, CommandLogSupport).IfFalseThenException();
                    if (Client.IsDebug)
                    {
                        recvMemo.AddRange("0500200101ABCD".HexStrToBytes());
                    }
                    recvBytesAll.AddRange(recvMemo);
                    var memo = new MemobusFrame();
                    memo.FromBytes(recvMemo);
                    if (!Client.IsDebug)
                    {
                        // The device signals an error by echoing MFC with SFC plus 0x80, so SFC
                        // 0x03 comes back as 0x83. The first payload byte picks the message, and
                        // an empty payload yields 0 and the generic code text. This test comes
                        // before the general MFC/SFC match so error replies get a specific
                        // message.
                        if (memo.MFC == cmd.MFC && memo.SFC == (cmd.SFC + 0x80))
                        {
                            string errmsg = memo.Payload.FirstOrDefault().Switch()
                                .Case((byte)0x01, "SFC異常")
                                .Case((byte)0x02, "リファレンス番号異常")
                                .Case((byte)0x03, "データ数異常")
                                .Default(x => $"エラーコード:{x:X2}");
                            throw Exceptions.Plc("エラー応答を受信しました。[" + errmsg + "]");
                        }
                        if (memo.MFC != cmd.MFC || memo.SFC != cmd.SFC)
                        {
                            throw Exceptions.Plc($"受信したMEMOBUSデータ部が異常です。{cmd.MFC:X2}{cmd.SFC:X2} => {memo.MFC:X2}{memo.SFC:X2}");
                        }
                    }
                    // 成功！
                    cmd.Results.AddRange(memo.Payload);
                    // The payload was appended to cmd.Results rather than assigned to it, and the
                    // command decodes it afterwards. CommandLogSupport additionally logs the
                    // parsed header and frame fields.
                    if (CommandLogSupport)
                    {
                        Log.Add(nameof(PlcCommForMemobus), new
                        {
                            header.CmdType,
                            header.SerialNum,
                            HeaderLength = header.Length,
                            MemoLength = memo.Length,
                            memo.MFC,
                            memo.SFC,
                            memo.CpuNum,
                            PayloadHex = memo.Payload.ToHexStr(),
                        }.GetDump());
                    }
                    return;
                }
                // Only this path sets HasRecvTimeout. After that IsOpen is false and every later
                // read or write fails in CheckOpen until TermInner or InitInner clears the flag.
                HasRecvTimeout = true;
                throw Exceptions.Plc("MEMOBUSパケット受信待ちでタイムアウトしました。");
            }
            catch
            {
                // Logs whatever was received before the failure, which is empty if nothing
                // arrived, then rethrows for the read or write override to turn into LastErrMsg.
                Log.Add(nameof(PlcCommForMemobus), "Recv Error res=" + recvBytesAll.ToHexStr());
                throw;
            }
        }


    }
}
