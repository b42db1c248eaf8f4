/*
 * Fetches robot program listings from the controller over FTP, or from embedded resources when
 * Config.FtpDebug is set, and keeps a cached list of the controller's .ls files. UpdateFtpFileList
 * fills FileList at most once per hour unless forced, and FixPrgName searches that list to turn a
 * long base name into a full file name. GetPrg gets one program through GetPrgArray and keeps only
 * the body of its /MN section. GetPrgArray saves the downloaded bytes to SaveDir before reading
 * them back as lines. ConnectFtp builds the requests for both the listing and the download.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLL.Properties;
using Ralvero.VALVARIO.NcLib;

namespace Ralvero.VALVARIO.KMLL.FanucRobot
{
    public class FtpSeq
    {
        /// <summary>
        /// Width of the line-number prefix that GetPrg cuts from each body line; "   1:" is five
        /// characters, so a line "   1:  L P[2] ;" becomes "  L P[2] ;".
        /// </summary>
        public const int LineNoStrCount = 5;

        /// <summary>
        /// Appended to program names for the download URI and the temp copy, and the only extension
        /// FileList keeps; UpdateFtpFileList compares it case-sensitively, so ".LS" entries are
        /// dropped.
        /// </summary>
        private const string FtpExt = ".ls";

        public string SaveDir { get; set; }
        public IFanucRobotConfig Config { get; set; }

        /// <summary>
        /// Minimum age of FileList before a non-forced UpdateFtpFileList contacts the controller
        /// again.
        /// </summary>
        private TimeSpan FileListUpdateSpan
        {
            get { return 1.Hour(); }
        }

        /// <summary>
        /// Set only after a successful list update. It starts at DateTime.MinValue, so the first
        /// non-forced call always refreshes, and a failed refresh leaves it unchanged so the next
        /// call tries again.
        /// </summary>
        private DateTime LastFileListUpdate { get; set; }
        /// <summary>
        /// FixPrgName returns base names shorter than this unchanged, without searching FileList.
        /// </summary>
        private int TargetFixPrgNameLength
        {
            get { return 15; }
        }
        /// <summary>
        /// Names from the last successful listing, filtered to FtpExt; while it is empty,
        /// FixPrgName returns its input.
        /// </summary>
        private List<string> FileList { get; set; } = new List<string>();

        public FtpSeq(IFanucRobotConfig config)
        {
            SaveDir = config.FtpTempDir;
            Config = config;
            // The temp directory is created only when one is configured; GetPrgArray writes its
            // downloaded copy there.
            if (SaveDir.IsNullOrEmpty().Not())
            {
                Directory.CreateDirectory(SaveDir);
            }
        }
        
        /// <summary>
        /// Returns the body of the program's /MN section with line-number prefixes removed and a
        /// blank first line added. An empty name, a file without a body or any exception gives an
        /// empty array.
        /// </summary>
        public string[] GetPrg(string prgName)
        {
            return Skin.Log("FanucRobot", Current.TypeAndMethodName + " PrgName=" + prgName, () =>
            {
                try
                {
                    if (prgName.IsNullOrEmpty())
                    {
                        return new string[0];
                    }

                    var lines = GetPrgArray(prgName);
                    var result = new List<string>();
                    // Lines before /MN are skipped; collection starts on the line after it and
                    // stops at the next line starting with "/", which begins the following
                    // section.
                    var inMacro = false;
                    foreach (var line in lines)
                    {
                        if (line.StartsWith("/MN"))
                        {
                            inMacro = true;
                            continue;
                        }
                        if (inMacro.Not())
                            continue;
                        if (line.StartsWith("/"))
                            break;
                        result.Add(line);
                    }

                    // Prefix removal and the blank header line happen only when a body was found,
                    // so an empty section yields an empty array rather than a lone blank line.
                    if (result.Any())
                    {
                        for (int i = 0; i < result.Count; i++)
                        {
                            // 5桁の行番号表示削除
                            result[i] = result[i].Substring(LineNoStrCount);
                        }
                        // ヘッダー文字挿入
                        result.Insert(0, "");
                    }

                    if (Config.FtpDebug)
                    {
                        // Index 6 counts the inserted blank line, so the fixed line lands after
                        // the header and the first five body lines; the insert is skipped when the
                        // list is too short.
                        if (result.ContainsIndex(6)) result.Insert(6, "  !DEKIDAKA ;");
                    }

                    return result.ToArray();
                }
                catch (Exception ex)
                {
                    ex.SetErr();
                    return new string[0];
                }
            });
        }
        private void AddLog(string msg)
        {
            Program.AddLog("FanucRobot", msg, false);
        }

        private List<string> GetDebugFileList()
        {
            return Resources.DebugPrgNames.SplitCRLF().ToList();
        }

        /// <summary>
        /// Resolves a long base name to the first listed file whose name contains it, without its
        /// extension. Example: base name "ABCDEFGHIJKLMNO" (15 characters) with FileList holding
        /// "ABCDEFGHIJKLMNO_A.ls" gives "ABCDEFGHIJKLMNO_A". A 14-character name, an empty list or
        /// no match returns the input. Contains is case-sensitive, and the first match in list
        /// order wins.
        /// </summary>
        public string FixPrgName(string baseName)
        {
            if (FileList.Any().Not())
            {
                return baseName;
            }

            if (baseName.Length < TargetFixPrgNameLength)
            {
                return baseName;
            }

            var finedName = FileList.FirstOrDefault(x => x.Contains(baseName));
            if (finedName.IsNullOrEmpty())
            {
                return baseName;
            }

            finedName = Path.GetFileNameWithoutExtension(finedName);
            Program.AddLog(Current.TypeAndMethodName + " BaseName=" + baseName + " FindName=" + finedName);
            return finedName;
        }
        /// <summary>
        /// Refreshes FileList unless it is younger than FileListUpdateSpan and forceUpdate is
        /// false; errors go to SetErr and leave the old list and timestamp in place.
        /// </summary>
        public void UpdateFtpFileList(bool forceUpdate = false)
        {
            if (forceUpdate.Not())
            {
                if (LastFileListUpdate + FileListUpdateSpan > DateTime.Now) return;
            }

            Skin.Log("FanucRobot", Current.TypeAndMethodName, () =>
            {
                try
                {
                    List<string> files = null;
                    if (Config.FtpDebug)
                    {
                        files = GetDebugFileList();
                    }
                    else
                    {
                        var request = ConnectFtp();
                        request.Method = WebRequestMethods.Ftp.ListDirectory;
                        using (var res = (FtpWebResponse)request.GetResponse())
                        {
                            using (var stream = res.GetResponseStream())
                            {
                                var buffer = new List<byte>();

                                // Reads 1024-byte chunks until Read returns 0; Array.Resize trims
                                // each chunk to the bytes actually read, so the last, partial
                                // chunk adds no trailing zeros.
                                while (true)
                                {
                                    var bufferTemp = new byte[1024];
                                    var readSize = stream.Read(bufferTemp, 0, bufferTemp.Length);
                                    if (readSize == 0) break;
                                    Array.Resize(ref bufferTemp, readSize);
                                    buffer.AddRange(bufferTemp);
                                }

                                // The listing is decoded with SJis.Encoding and split into one
                                // name per line.
                                files = buffer.ToArray().DecodeToStr(SJis.Encoding).SplitCRLF().ToList();
                            }
                        }
                    }

                    Program.AddLog(Current.TypeAndMethodName + " Files=" + files.JoinStr(","));
                    FileList = files.Where(x => Path.GetExtension(x) == FtpExt).ToList();
                    LastFileListUpdate = DateTime.Now;
                }
                catch (Exception ex)
                {
                    ex.SetErr();
                }
            });
        }
        /// <summary>
        /// Downloads the named program and returns its lines decoded with SJis.Encoding; when
        /// FtpDebug is set it returns the embedded debug program instead, whatever name is given.
        /// </summary>
        private string[] GetPrgArray(string prgName)
        {
            if (Config.FtpDebug) return ReadDebugPgFile();
            var request = ConnectFtp(prgName);
            using (var res = (FtpWebResponse)request.GetResponse())
            {
                using (var stream = res.GetResponseStream())
                {
                    var buffer = new List<byte>();

                    while (true)
                    {
                        var bufferTemp = new byte[1024];
                        var readSize = stream.Read(bufferTemp, 0, bufferTemp.Length);
                        if (readSize == 0) break;
                        Array.Resize(ref bufferTemp, readSize);
                        buffer.AddRange(bufferTemp);
                    }

                    stream.Close();
                    res.Close();
                    // The copy is written as SaveDir\<name>.ls, overwriting any earlier download
                    // of the same program, and the lines are read back from that file.
                    var tempPath = SaveDir + "\\" + prgName + FtpExt;
                    File.WriteAllBytes(tempPath, buffer.ToArray());
                    return File.ReadAllLines(tempPath, SJis.Encoding);
                }
            }
        }
        private string[] ReadDebugPgFile()
        {
            var bytes = Resources.FanucRobotPg1;
            return SJis.Encoding.GetString(bytes).SplitCRLF();
        }
        private FtpWebRequest ConnectFtp(string prgName = "")
        {
            var uri = "";
            if (prgName.IsNullOrEmpty().Not())
            {
                var fileName = prgName + FtpExt;
                uri = "ftp://" + Config.IpAddress + "/" + fileName;
            }
            else
            {
                uri = "ftp://" + Config.IpAddress;
            }

            Program.AddLog("ConnectFtp URI=" + uri);
            var request = (FtpWebRequest)WebRequest.Create(uri);
            // 2000 ms timeout; Proxy is set to null so no default proxy is used.
            request.Timeout = 2000;
            request.Proxy = null;
            request.UseBinary = true;
            request.Method = WebRequestMethods.Ftp.DownloadFile;
            return request;
        }
    }
}
