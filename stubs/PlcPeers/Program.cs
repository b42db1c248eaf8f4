// Starts the stand-in PLCs: a host-link PLC on TCP 127.0.0.1:8501 and an extended-MEMOBUS PLC on
// UDP 127.0.0.1:2000 (other ports: PlcPeers.exe <hostlink port> <memobus port>), until Enter
// (or, started without a console, until it is ended).
using System;

namespace PlcPeers
{
    static class Program
    {
        static void Main(string[] args)
        {
            var hostLinkPort = args.Length > 0 ? int.Parse(args[0]) : 8501;
            var memobusPort = args.Length > 1 ? int.Parse(args[1]) : 2000;
            using (var hostLink = new HostLinkPeer(hostLinkPort))
            using (var memobus = new MemobusPeer(memobusPort))
            {
                Console.WriteLine($"host link PLC on tcp 127.0.0.1:{hostLink.Port}, MEMOBUS PLC on udp 127.0.0.1:{memobus.Port}; Enter stops.");
                // Without a console (started in the background) it runs until it is ended.
                if (Console.ReadLine() == null) { System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite); }
            }
        }
    }
}
