// Part of the robot controller stand-in: the controller's FTP server, as far as 016 KMLL's FtpSeq uses it
// (anonymous login, binary type, passive mode, NLST of the program folder, RETR of a program listing in
// Shift-JIS). Other commands are answered "not implemented".
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace FanucRobot
{
    public class FtpServer : IDisposable
    {
        readonly RobotController _Robot;
        TcpListener _Listener;

        public FtpServer(RobotController robot) { _Robot = robot; }

        public int Port { get; private set; }

        public void Start(int port)
        {
            _Listener = new TcpListener(IPAddress.Loopback, port);
            _Listener.Start();
            Port = ((IPEndPoint)_Listener.LocalEndpoint).Port;
            new Thread(() =>
            {
                while (true)
                {
                    TcpClient client;
                    try { client = _Listener.AcceptTcpClient(); }
                    catch (Exception) { return; }
                    new Thread(() => Serve(client)) { IsBackground = true }.Start();
                }
            }) { IsBackground = true, Name = "FTP stand-in" }.Start();
        }

        public void Dispose()
        {
            try { _Listener?.Stop(); } catch (Exception) { }
        }

        void Serve(TcpClient client)
        {
            TcpListener passive = null;
            using (client)
            {
                try
                {
                    var stream = client.GetStream();
                    var reader = new StreamReader(stream, Encoding.ASCII);
                    var writer = new StreamWriter(stream, Encoding.ASCII) { NewLine = "\r\n", AutoFlush = true };
                    writer.WriteLine("220 Robot FTP stand-in");
                    string line;
                    while ((line = reader.ReadLine()) != null)
                    {
                        var space = line.IndexOf(' ');
                        var cmd = (space < 0 ? line : line.Substring(0, space)).ToUpperInvariant();
                        var arg = space < 0 ? "" : line.Substring(space + 1).Trim();
                        switch (cmd)
                        {
                            case "USER": writer.WriteLine("331 Password required"); break;
                            case "PASS": writer.WriteLine("230 Logged in"); break;
                            case "SYST": writer.WriteLine("215 UNIX Type: L8"); break;
                            case "TYPE": writer.WriteLine("200 Type set"); break;
                            case "PWD": writer.WriteLine("257 \"/\""); break;
                            case "CWD": writer.WriteLine("250 Okay"); break;
                            case "OPTS": writer.WriteLine("200 Okay"); break;
                            case "PASV":
                                passive?.Stop();
                                passive = new TcpListener(IPAddress.Loopback, 0);
                                passive.Start();
                                var p = ((IPEndPoint)passive.LocalEndpoint).Port;
                                writer.WriteLine($"227 Entering Passive Mode (127,0,0,1,{p / 256},{p % 256})");
                                break;
                            case "NLST":
                                {
                                    var names = string.Join("\r\n", _Robot.Programs.Keys.Select(x => x + ".ls")) + "\r\n";
                                    Send(writer, passive, RobotController.Encoding.GetBytes(names));
                                    passive = null;
                                    break;
                                }
                            case "RETR":
                                {
                                    var name = Path.GetFileNameWithoutExtension(arg.TrimStart('/'));
                                    if (passive == null || !_Robot.Programs.TryGetValue(name, out var text))
                                    {
                                        writer.WriteLine("550 No such file");
                                        break;
                                    }
                                    Send(writer, passive, RobotController.Encoding.GetBytes(text));
                                    passive = null;
                                    break;
                                }
                            case "QUIT": writer.WriteLine("221 Bye"); return;
                            default: writer.WriteLine("502 Not implemented"); break;
                        }
                    }
                }
                catch (IOException) { }
                finally { passive?.Stop(); }
            }
        }

        static void Send(StreamWriter writer, TcpListener passive, byte[] data)
        {
            if (passive == null) { writer.WriteLine("425 Use PASV first"); return; }
            writer.WriteLine("150 Opening data connection");
            using (var connection = passive.AcceptTcpClient())
            {
                connection.GetStream().Write(data, 0, data.Length);
            }
            passive.Stop();
            writer.WriteLine("226 Transfer complete");
        }
    }
}
