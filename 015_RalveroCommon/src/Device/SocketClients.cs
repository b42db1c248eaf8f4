/*
 * Wraps a TCP stream and a UDP socket that exchange bytes with one device. Each has a debug mode
 * in which sends and reads succeed without any socket. Bytes read from the network go first into
 * the private _Buffer list, and each Recv takes what it needs from the front of that list, leaving
 * any extra for the next call. For TCP, Fill does the reading and IndexOf finds the line end; for
 * UDP, whole datagrams are appended. Outside debug mode, Send returns false until Connect has
 * succeeded, and Close empties both the socket and _Buffer.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using Ralvero.Common.Data;

namespace Ralvero.Common.Device
{
    /// <summary>
    /// TCP通信: Send writes bytes (or a line ending in NewLine), Recv reads a counted number of
    /// bytes (or one line) within ReceiveTimeout. Each returns false on failure. In debug mode
    /// nothing is sent or received.
    /// </summary>
    public class TcpClientEx
    {
        TcpClient _Client;
        NetworkStream _Stream;
        /// <summary>
        /// Bytes already read from the stream but not yet handed out by Recv. One read can bring
        /// more than a line or a count, and the rest waits here.
        /// </summary>
        readonly List<byte> _Buffer = new List<byte>();

        public bool IsDebug { get; set; }
        public string NewLine { get; set; } = "\r\n";
        public Encoding Encoding { get; set; } = Encoding.ASCII;
        public int SendBufferSize { get; set; } = 8192;
        public int ReceiveBufferSize { get; set; } = 8192;
        public int SendTimeout { get; set; } = 2000;
        public int ReceiveTimeout { get; set; } = 2000;

        /// <summary>
        /// In debug mode the client reports itself connected, though no TcpClient exists.
        /// </summary>
        public bool Connected => IsDebug || (_Client?.Connected ?? false);

        /// <summary>Bytes waiting to be read.</summary>
        public int Available => _Buffer.Count + (_Client != null && _Client.Connected ? _Client.Available : 0);

        public bool Connect(string host, int port)
        {
            if (IsDebug) { return true; }
            try
            {
                _Client = new TcpClient
                {
                    SendBufferSize = SendBufferSize,
                    ReceiveBufferSize = ReceiveBufferSize,
                    SendTimeout = SendTimeout,
                    ReceiveTimeout = ReceiveTimeout,
                    NoDelay = true,
                };
                // The connect runs asynchronously so that its wait can be bounded. The wait is
                // SendTimeout but at least 1000 ms: 2000 gives 2000, and 500 gives 1000.
                var ar = _Client.BeginConnect(host, port, null, null);
                if (ar.AsyncWaitHandle.WaitOne(Math.Max(SendTimeout, 1000)).Not())
                {
                    // A timed-out attempt is closed so that no half-open TcpClient is kept.
                    Close();
                    return false;
                }
                // EndConnect throws when the connection was refused or failed; the catch below
                // logs it and closes.
                _Client.EndConnect(ar);
                _Stream = _Client.GetStream();
                return true;
            }
            catch (Exception ex)
            {
                Log.Add(nameof(TcpClientEx), $"Connect {host}:{port} {ex.Message}", false);
                Close();
                return false;
            }
        }

        public void Close()
        {
            // Works when nothing is open. Emptying _Buffer keeps bytes from an earlier connection
            // out of the next Recv.
            _Stream?.Dispose();
            _Client?.Close();
            _Stream = null;
            _Client = null;
            _Buffer.Clear();
        }

        /// <summary>Drops what has been received and not read.</summary>
        public bool ClearReceiveBuffer()
        {
            try
            {
                _Buffer.Clear();
                if (IsDebug || _Client == null) { return true; }
                var tmp = new byte[4096];
                // Reads only what Available reports right now, in chunks of up to 4096 bytes, and
                // does not wait for bytes still on the way.
                while (_Client.Available > 0) { _Stream.Read(tmp, 0, Math.Min(tmp.Length, _Client.Available)); }
                return true;
            }
            catch (Exception) { return false; }
        }

        /// <summary>Sends the text followed by NewLine.</summary>
        public bool Send(string text, bool writeLog = false)
        {
            if (writeLog) { Log.Add(nameof(TcpClientEx), "Send " + text, false); }
            // NewLine is appended before encoding. Logging is off in the inner call because the
            // text has already been logged.
            return Send(Encoding.GetBytes(text + NewLine).ToList(), false);
        }

        public bool Send(List<byte> bytes, bool writeLog = false)
        {
            if (writeLog) { Log.Add(nameof(TcpClientEx), "Send " + bytes.ToHexStr(), false); }
            if (IsDebug) { return true; }
            try
            {
                // Before Connect or after Close, _Stream is null; the NullReferenceException is
                // caught below, so Send returns false.
                _Stream.Write(bytes.ToArray(), 0, bytes.Count);
                return true;
            }
            catch (Exception ex)
            {
                Log.Add(nameof(TcpClientEx), "Send " + ex.Message, false);
                return false;
            }
        }

        /// <summary>Reads one line (up to NewLine, which is dropped).</summary>
        public bool Recv(out string line, bool writeLog = false)
        {
            line = "";
            if (IsDebug) { return true; }
            // An empty NewLine matches at position 0 at once, so the call returns an empty line
            // without reading.
            var nl = Encoding.GetBytes(NewLine);
            var sw = Stopwatch.StartNew();
            while (true)
            {
                // Example: with _Buffer holding OK\r\nAB and NewLine \r\n, end is 2. The line
                // becomes OK, four bytes are removed, and AB stays for the next call.
                var end = IndexOf(_Buffer, nl);
                if (end >= 0)
                {
                    line = Encoding.GetString(_Buffer.GetRange(0, end).ToArray());
                    _Buffer.RemoveRange(0, end + nl.Length);
                    if (writeLog) { Log.Add(nameof(TcpClientEx), "Recv " + line, false); }
                    return true;
                }
                // Each pass reads more from the stream. The elapsed time is checked only before a
                // read, and the read itself can block up to the socket receive timeout set at
                // Connect.
                if (Fill(sw).Not()) { return false; }
            }
        }

        /// <summary>Reads exactly count bytes.</summary>
        public bool Recv(out List<byte> bytes, int count, bool writeLog = false)
        {
            bytes = new List<byte>();
            if (IsDebug) { return true; }
            var sw = Stopwatch.StartNew();
            // A count of 0 returns an empty list without reading; bytes beyond count stay in
            // _Buffer.
            while (_Buffer.Count < count)
            {
                if (Fill(sw).Not()) { return false; }
            }
            bytes = _Buffer.GetRange(0, count);
            _Buffer.RemoveRange(0, count);
            if (writeLog) { Log.Add(nameof(TcpClientEx), "Recv " + bytes.ToHexStr(), false); }
            return true;
        }

        bool Fill(Stopwatch sw)
        {
            try
            {
                // Ends the caller's loop when there is no client or when the stopwatch started by
                // Recv has passed ReceiveTimeout.
                if (_Client == null || sw.ElapsedMilliseconds > ReceiveTimeout) { return false; }
                var tmp = new byte[4096];
                var n = _Stream.Read(tmp, 0, tmp.Length);
                // Read returns 0 once the peer has closed the connection, so no more data will
                // come.
                if (n <= 0) { return false; }
                _Buffer.AddRange(tmp.Take(n));
                return true;
            }
            catch (Exception ex)
            {
                // A read timeout surfaces as an exception from Read and ends here as false.
                Log.Add(nameof(TcpClientEx), "Recv " + ex.Message, false);
                return false;
            }
        }

        /// <summary>
        /// Returns the first position where pattern starts in data, or -1, which includes the case
        /// where data is shorter than pattern.
        /// </summary>
        static int IndexOf(List<byte> data, byte[] pattern)
        {
            for (int i = 0; i + pattern.Length <= data.Count; i++)
            {
                int j = 0;
                while (j < pattern.Length && data[i + j] == pattern[j]) { j++; }
                if (j == pattern.Length) { return i; }
            }
            return -1;
        }
    }

    /// <summary>
    /// UDP通信: bound to a local port and connected to one peer; Recv reads a counted number of
    /// bytes from the datagrams received.
    /// </summary>
    public class UdpClientEx
    {
        UdpClient _Client;
        readonly List<byte> _Buffer = new List<byte>();

        public bool IsDebug { get; set; }
        public string NewLine { get; set; } = "";
        public int SendBufferSize { get; set; } = 8192;
        public int ReceiveBufferSize { get; set; } = 8192;
        public int SendTimeout { get; set; } = 2000;
        public int ReceiveTimeout { get; set; } = 2000;

        /// <summary>
        /// UDP has no connection state, so this only tells whether Connect created a socket.
        /// </summary>
        public bool Connected => IsDebug || _Client != null;

        public int Available => _Buffer.Count + (_Client?.Available ?? 0);

        /// <summary>Binds localPort (0: any) and sends to host:port.</summary>
        public bool Connect(string host, int port, int localPort)
        {
            if (IsDebug) { return true; }
            try
            {
                // Binding to IPAddress.Any with localPort 0 lets the system pick the port.
                _Client = new UdpClient(new IPEndPoint(IPAddress.Any, localPort));
                _Client.Client.SendBufferSize = SendBufferSize;
                _Client.Client.ReceiveBufferSize = ReceiveBufferSize;
                _Client.Client.SendTimeout = SendTimeout;
                _Client.Client.ReceiveTimeout = ReceiveTimeout;
                // Connect only sets the default peer for Send and the sender that Receive accepts.
                // No packet is exchanged, so success does not show that the peer is there.
                _Client.Connect(host, port);
                return true;
            }
            catch (Exception ex)
            {
                Log.Add(nameof(UdpClientEx), $"Connect {host}:{port} local {localPort} {ex.Message}", false);
                Close();
                return false;
            }
        }

        public void Close()
        {
            _Client?.Close();
            _Client = null;
            _Buffer.Clear();
        }

        public bool ClearReceiveBuffer()
        {
            try
            {
                _Buffer.Clear();
                if (IsDebug || _Client == null) { return true; }
                var ep = new IPEndPoint(IPAddress.Any, 0);
                // Each Receive takes one whole datagram and discards it, until none is waiting.
                while (_Client.Available > 0) { _Client.Receive(ref ep); }
                return true;
            }
            catch (Exception) { return false; }
        }

        public bool Send(List<byte> bytes, bool writeLog = false)
        {
            if (writeLog) { Log.Add(nameof(UdpClientEx), "Send " + bytes.ToHexStr(), false); }
            if (IsDebug) { return true; }
            try
            {
                // The whole list goes out as one datagram.
                _Client.Send(bytes.ToArray(), bytes.Count);
                return true;
            }
            catch (Exception ex)
            {
                Log.Add(nameof(UdpClientEx), "Send " + ex.Message, false);
                return false;
            }
        }

        /// <summary>Reads exactly count bytes (from one or more datagrams).</summary>
        public bool Recv(out List<byte> bytes, int count, bool writeLog = false)
        {
            bytes = new List<byte>();
            if (IsDebug) { return true; }
            try
            {
                var sw = Stopwatch.StartNew();
                while (_Buffer.Count < count)
                {
                    if (sw.ElapsedMilliseconds > ReceiveTimeout) { return false; }
                    var ep = new IPEndPoint(IPAddress.Any, 0);
                    // Each Receive appends one whole datagram and blocks up to the socket
                    // ReceiveTimeout, ending in the catch on timeout. Example: count 4 with a
                    // 6-byte datagram returns 4 bytes and leaves 2 in _Buffer.
                    _Buffer.AddRange(_Client.Receive(ref ep));
                }
                bytes = _Buffer.GetRange(0, count);
                _Buffer.RemoveRange(0, count);
                if (writeLog) { Log.Add(nameof(UdpClientEx), "Recv " + bytes.ToHexStr(), false); }
                return true;
            }
            catch (Exception ex)
            {
                Log.Add(nameof(UdpClientEx), "Recv " + ex.Message, false);
                return false;
            }
        }
    }
}
