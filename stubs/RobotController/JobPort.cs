// Stand-in for a welding robot controller's job-transfer port, as Bridavel's FrmJobComm talks to it
// (job editor, job list menu: receive a job / send jobs). TCP; host commands and replies "05 code 0D";
// 262-byte frames: STX, block number at 1-2, 256 bytes at 3-258 (the system bytes at 3-4 of the first),
// sum of bytes 1..258 at 259-260, ETB. It keeps one robot's job files in a folder as the program writes
// them (BDhhx/J-ll.RBT for job &Hhhll), lists them, sends one and stores one sent to it. No real
// controller can be had here.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace StandIns
{
    public class JobPort
    {
        const byte ENQ = 5, ACK = 6, NCK = 0x15, CR = 13, STX = 2, END = 0x5A;
        const byte DRC = 0x41, JWC = 0x55, JRC = 0x56, DEC = 0x57, QIT = 0x51;
        const int FrameSize = 262, EntrySize = 64;
        readonly string m_Folder;
        readonly TcpListener m_Listener;
        volatile bool m_Stopped;
        readonly List<TcpClient> m_Clients = new List<TcpClient>();

        public Action<string> Log = s => Console.WriteLine(s);

        public JobPort(string folder, IPAddress ip, int port)
        {
            m_Folder = folder;
            Directory.CreateDirectory(folder);
            m_Listener = new TcpListener(ip, port);
        }

        public void Start()
        {
            m_Listener.Start();
            new Thread(AcceptLoop) { IsBackground = true, Name = "jobs" }.Start();
        }

        /// <summary>Stops listening and ends the links still open (their threads would outlive the host).</summary>
        public void Stop()
        {
            m_Stopped = true;
            try { m_Listener.Stop(); } catch { }
            lock (m_Clients) m_Clients.ForEach(c => c.Close());
        }

        void AcceptLoop()
        {
            while (!m_Stopped)
            {
                TcpClient c;
                try { c = m_Listener.AcceptTcpClient(); } catch { return; }
                lock (m_Clients) m_Clients.Add(c);
                new Thread(() => Serve(c)) { IsBackground = true, Name = "jobs-client" }.Start();
            }
        }

        /// <summary>The job files by number: the number is the folder's and the file's hex digits, as the program names them.</summary>
        public SortedDictionary<int, string> Jobs()
        {
            var jobs = new SortedDictionary<int, string>();
            foreach (var dir in Directory.GetDirectories(m_Folder, "BD*"))
                foreach (var file in Directory.GetFiles(dir, "J-*.RBT"))
                {
                    string d = Path.GetFileName(dir), f = Path.GetFileNameWithoutExtension(file);
                    int hi, lo;
                    if (d.Length == 5 && f.Length == 4
                        && int.TryParse(d.Substring(2, 2), System.Globalization.NumberStyles.HexNumber, null, out hi)
                        && int.TryParse(f.Substring(2, 2), System.Globalization.NumberStyles.HexNumber, null, out lo))
                        jobs[hi * 256 + lo] = file;
                }
            return jobs;
        }

        /// <summary>Where job n is kept: BD + high byte (hex) + 0/1 for the low byte's half, J- + low byte (hex).</summary>
        public string JobFile(int n)
        {
            return Path.Combine(m_Folder, "BD" + (n >> 8).ToString("X2") + ((n & 0xFF) / 128), "J-" + (n & 0xFF).ToString("X2") + ".RBT");
        }

        void Serve(TcpClient client)
        {
            using (client)
            using (var ns = client.GetStream())
            {
                try
                {
                    while (!m_Stopped)
                    {
                        byte cmd = ReadCommand(ns);
                        switch (cmd)
                        {
                            case DRC: SendList(ns); break;
                            case JRC: SendJob(ns); break;
                            case JWC: TakeJob(ns); break;
                            case DEC: DeleteJob(ns); break;
                            case QIT: Status(ns, END); break;
                            default: Status(ns, NCK); break;
                        }
                    }
                }
                catch (IOException) { }
                catch (ObjectDisposedException) { }
                catch (Exception ex) { Log("job link ended: " + ex.Message); }
            }
        }

        static void ReadExact(Stream s, byte[] buf, int offset, int count)
        {
            while (count > 0)
            {
                int n = s.Read(buf, offset, count);
                if (n <= 0) throw new IOException("closed");
                offset += n;
                count -= n;
            }
        }

        static byte ReadCommand(Stream s)
        {
            var b = new byte[3];
            while (true)
            {
                ReadExact(s, b, 0, 1);
                if (b[0] != ENQ) continue;
                ReadExact(s, b, 1, 2);
                if (b[2] == CR) return b[1];
            }
        }

        static void Status(Stream s, byte code) { s.Write(new byte[] { ENQ, code, CR }, 0, 3); }

        /// <summary>The host's ACK; a quit (QIT) is answered with END and ends the sequence, as does anything else.</summary>
        static bool HostAck(Stream s)
        {
            byte c = ReadCommand(s);
            if (c == QIT) Status(s, END);
            return c == ACK;
        }

        static byte[] ReadFrame(Stream s)
        {
            var f = new byte[FrameSize];
            ReadExact(s, f, 0, FrameSize);
            return f;
        }

        static void Write(Stream s, byte[] f) { s.Write(f, 0, f.Length); }

        /// <summary>Job list: ACK, control frame (system bytes, block count at 7-8, bytes of the last block at 9-10), list blocks of 64-byte entries (job number at 0-1), END.</summary>
        void SendList(Stream s)
        {
            var jobs = Jobs();
            byte[] system = new byte[2];
            if (jobs.Count > 0)
                using (var fs = File.OpenRead(jobs.Values.First())) fs.Read(system, 0, 2);
            var numbers = jobs.Keys.ToArray();
            int bytes = numbers.Length * EntrySize;
            int blocks = Math.Max(1, (bytes + 255) / 256);
            int last = bytes - (blocks - 1) * 256;
            Status(s, ACK);
            if (!HostAck(s)) return;
            Write(s, RemotePort.Frame(f =>
            {
                f[3] = system[0]; f[4] = system[1];
                f[7] = (byte)blocks; f[8] = (byte)(blocks >> 8);
                f[9] = (byte)last; f[10] = (byte)(last >> 8);
            }));
            if (!HostAck(s)) return;
            for (int b = 0; b < blocks; b++)
            {
                Write(s, RemotePort.Frame(f =>
                {
                    f[1] = (byte)b; f[2] = (byte)(b >> 8);
                    f[3] = f[4] = 0;
                    for (int e = 0; e < 4 && b * 4 + e < numbers.Length; e++)
                    {
                        f[3 + e * EntrySize] = (byte)numbers[b * 4 + e];
                        f[4 + e * EntrySize] = (byte)(numbers[b * 4 + e] >> 8);
                    }
                }));
                if (!HostAck(s)) return;
            }
            Status(s, END);
            Log("job list: " + string.Join(",", numbers));
        }

        /// <summary>The job number frame (number at 5-6): the number of a job that is here, else -1 (NCK sent).</summary>
        int ReadJobNo(Stream s, bool mustExist)
        {
            var f = ReadFrame(s);
            int n = f[5] | (f[6] << 8);
            if (!RemotePort.FrameValid(f)) { Log("job number frame rejected (checksum)"); Status(s, NCK); return -1; }
            if (mustExist && !File.Exists(JobFile(n))) { Log("job " + n + " is not here"); Status(s, NCK); return -1; }
            Status(s, ACK);
            return n;
        }

        /// <summary>Job read: ACK, job number frame, ACK, host ACK, the file in 256-byte frames (each ACKed), END.</summary>
        void SendJob(Stream s)
        {
            Status(s, ACK);
            int n = ReadJobNo(s, true);
            if (n < 0 || !HostAck(s)) return;
            byte[] data = File.ReadAllBytes(JobFile(n));
            int blocks = (data.Length + 255) / 256;
            for (int b = 0; b < blocks; b++)
            {
                Write(s, RemotePort.Frame(f =>
                {
                    f[1] = (byte)b; f[2] = (byte)(b >> 8);
                    f[3] = f[4] = 0;
                    Array.Copy(data, b * 256, f, 3, Math.Min(256, data.Length - b * 256));
                }));
                if (!HostAck(s)) return;
            }
            Status(s, END);
            Log("job " + n + " sent (" + blocks + " blocks)");
        }

        /// <summary>Job write: ACK, then frames (each ACKed) until the host's END; the job number is the header's (bytes 8-9); END.</summary>
        void TakeJob(Stream s)
        {
            Status(s, ACK);
            var data = new MemoryStream();
            var head = new byte[1];
            while (true)
            {
                ReadExact(s, head, 0, 1);
                if (head[0] == STX)
                {
                    var f = new byte[FrameSize];
                    f[0] = STX;
                    ReadExact(s, f, 1, FrameSize - 1);
                    if (!RemotePort.FrameValid(f)) { Log("job frame rejected (checksum)"); Status(s, NCK); return; }
                    data.Write(f, 3, 256);
                    Status(s, ACK);
                }
                else if (head[0] == ENQ)
                {
                    var rest = new byte[2];
                    ReadExact(s, rest, 0, 2);
                    if (rest[1] != CR) continue;
                    if (rest[0] != END) { if (rest[0] == QIT) Status(s, END); Log("job write cancelled"); return; }
                    break;
                }
            }
            byte[] job = data.ToArray();
            if (job.Length < 256) { Status(s, NCK); return; }
            int n = job[8] | (job[9] << 8);
            string file = JobFile(n);
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            File.WriteAllBytes(file, job);
            Status(s, END);
            Log("job " + n + " stored (" + job.Length / 256 + " blocks)");
        }

        /// <summary>Job delete: ACK, job number frame, ACK, host ACK, END.</summary>
        void DeleteJob(Stream s)
        {
            Status(s, ACK);
            int n = ReadJobNo(s, true);
            if (n < 0 || !HostAck(s)) return;
            File.Delete(JobFile(n));
            Status(s, END);
            Log("job " + n + " deleted");
        }
    }
}
