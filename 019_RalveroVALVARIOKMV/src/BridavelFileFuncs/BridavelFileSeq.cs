/*
 * After login, this code reconciles two optional folders next to the executable with the server's
 * distribution flags. InitAfterLogin first handles the two zip archives in the resources folder,
 * extracting an archive whose flag is enabled and discarding one whose flag is disabled. It then
 * deletes any extracted folder whose flag is disabled. Both steps read Program.Service.ServerInfo
 * and do nothing while disconnected. DeleteFromDownloadFileInfos uses the same flags separately to
 * drop disabled folders from a download list.
 */
using System.Collections.Generic;
using System.IO;
using Ralvero.Common;
using Ralvero.Common.Data;
using GalleVio;

namespace Ralvero.VALVARIO.KMV.BridavelFileFuncs;

/// <summary>
/// Bridavelファイル処理
/// </summary>
internal static class BridavelFileSeq
{
    /// <summary>
    /// Bridavelフォルダ名
    /// </summary>
    static string BridavelDirName => "Bridavel";

    /// <summary>
    /// Bridavel2フォルダ名
    /// </summary>
    static string Bridavel2DirName => "Bridavel2";

    /// <summary>
    /// Bridavelフォルダパス
    /// </summary>
    static string BridavelDirPath => Path.Combine(Program.ExePath, BridavelDirName);

    /// <summary>
    /// Bridavel2フォルダパス
    /// </summary>
    static string Bridavel2DirPath => Path.Combine(Program.ExePath, Bridavel2DirName);

    /// <summary>
    /// Bridavelファイル削除(無効なとき)
    /// </summary>
    static void DeleteBridavelFilesIfDisabled()
    {
        //未接続なら処理しない
        if (!Program.Service.IsConnected)
        {
            // When disconnected, existing folders are left as they are.
            return;
        }

        var serverInfo = Program.Service.ServerInfo;
        // Both flags are logged before any deletion, so the log shows which folders were meant to
        // go.
        Program.AddLog(Current.Method, (serverInfo.BridavelDistributionEnabled, serverInfo.Bridavel2DistributionEnabled).GetDump());

        //ファイル削除
        if (!serverInfo.BridavelDistributionEnabled)
        {
            // The whole folder tree under the EXE folder is removed only when its flag is false.
            // Enabled folders are never touched here.
            DeleteIfExists(BridavelDirPath);
        }
        if (!serverInfo.Bridavel2DistributionEnabled)
        {
            DeleteIfExists(Bridavel2DirPath);
        }
    }

    /// <summary>
    /// ファイルが存在すれば削除する
    /// </summary>
    /// <param name="dirPath"></param>
    static void DeleteIfExists(string dirPath)
    {
        // The log line below is only reached after Delete returns, so "Deleted" is never logged
        // for a folder whose deletion threw.
        Skin.ExceptionIgnore(() =>
        {
            var dirInfo = new DirectoryInfo(dirPath);
            // Refresh makes Exists read the current file system state before it is checked.
            dirInfo.Refresh();
            if (dirInfo.Exists)
            {
                // recursive: true also removes the folder's contents. A non-recursive delete would
                // throw on a non-empty folder.
                dirInfo.Delete(recursive: true);
                Program.AddLog(Current.Method, "Deleted: " + dirPath);
            }
        });
    }

    /// <summary>
    /// Download処理データからBridavelファイルを除く
    /// </summary>
    /// <param name="serverFolder"></param>
    /// <param name="fileInfos"></param>
    public static void DeleteFromDownloadFileInfos(string serverFolder, List<ServerFileInfo> fileInfos)
    {
        // The starting count is kept only for the log line at the end.
        int oldCount = fileInfos.Count;

        //有効ならスルー
        var serverInfo = Program.Service.ServerInfo;
        if (!serverInfo.BridavelDistributionEnabled)
        {
            // The trailing backslash limits the match to entries inside the folder. For
            // serverFolder "S", "S\Bridavel\a.dll" is removed but "S\Bridavel2\a.dll" is not, and
            // the next line removes the folder entry "S\Bridavel" itself.
            fileInfos.RemoveAll(x => x.Path.StartsWithIgnoreCase(serverFolder + @"\" + BridavelDirName + @"\"));
            fileInfos.RemoveAll(x => x.Path.EqualsIgnoreCase(serverFolder + @"\" + BridavelDirName));
        }

        //有効ならスルー
        if (!serverInfo.Bridavel2DistributionEnabled)
        {
            // Paths are compared case-insensitively and must start with serverFolder plus a
            // backslash. Entries written with forward slashes, or under another root, are kept.
            fileInfos.RemoveAll(x => x.Path.StartsWithIgnoreCase(serverFolder + @"\" + Bridavel2DirName + @"\"));
            fileInfos.RemoveAll(x => x.Path.EqualsIgnoreCase(serverFolder + @"\" + Bridavel2DirName));
        }

        // Example: with 10 entries, 3 of them under "S\Bridavel\" plus the folder entry
        // "S\Bridavel", and Bridavel disabled, the log shows (10, 6, false, ...).
        Program.AddLog(Current.Method, (oldCount, fileInfos.Count, serverInfo.BridavelDistributionEnabled, serverInfo.Bridavel2DistributionEnabled).GetDump());
    }

    #region zip

    /// <summary>
    /// zip拡張子
    /// </summary>
    static string ExtZip => ".zip";

    /// <summary>
    /// Bridavel zipファイルパス
    /// </summary>
    static string BridavelZipPath => Path.Combine(Program.ExeResourcesPath, BridavelDirName + ExtZip);

    /// <summary>
    /// Bridavel2 zipファイルパス
    /// </summary>
    static string Bridavel2ZipPath => Path.Combine(Program.ExeResourcesPath, Bridavel2DirName + ExtZip);

    /// <summary>
    /// EXEフォルダに含まれる zipファイルを展開
    /// </summary>
    static void ExtractExeZipFiles()
    {
        //未接続なら処理しない
        if (!Program.Service.IsConnected)
        {
            // This is the same connection guard as the folder deletion.
            return;
        }

        //有効ならExtractのみ、無効なら削除
        var serverInfo = Program.Service.ServerInfo;

        // deleteOnly is the inverse of the flag. An enabled archive is extracted and then deleted,
        // and a disabled one is deleted without extraction, so an existing archive is removed
        // either way.
        ExtractAndDeleteZipFile(BridavelZipPath, Program.ExePath, deleteOnly: !serverInfo.BridavelDistributionEnabled);
        ExtractAndDeleteZipFile(Bridavel2ZipPath, Program.ExePath, deleteOnly: !serverInfo.Bridavel2DistributionEnabled);
    }

    /// <summary>
    /// zipファイルを展開して、zipファイルを削除する
    /// </summary>
    /// <param name="srcZipPath"></param>
    /// <param name="distDirPath"></param>
    static void ExtractAndDeleteZipFile(string srcZipPath, string distDirPath, bool deleteOnly)
    {
        Skin.ExceptionResult(() =>
        {
            var fi = srcZipPath.ToFile();
            if (!fi.Exists)
            {
                // A missing archive is a no-op, so later logins after the archive has been
                // consumed do nothing here.
                return;
            }

            //展開しない場合はファイル削除のみ
            if (!deleteOnly)
            {
                //展開
                var extractNames = new List<string>();
                // The using block disposes the reader before fi.Delete runs, so the archive is no
                // longer held open when it is deleted.
                using (var zipFile = Ionic.Zip.ZipFile.Read(srcZipPath))
                {
                    foreach (var e in zipFile)
                    {
                        extractNames.Add(e.FileName);
                        // Each entry keeps its relative path under distDirPath, and
                        // OverwriteSilently replaces files that already exist there.
                        e.Extract(distDirPath, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently);
                    }
                }

                // Entry names are collected only for this log line.
                Program.AddLog(Current.Method, "Extracted: " + srcZipPath + " to " + distDirPath + ", Entries: " + extractNames.JoinStr(","));
            }
            else
            {
                Program.AddLog(Current.Method, "DeleteOnly");
            }

            //zipファイルを削除
            fi.Delete();
            // This point is reached only if extraction (or the deleteOnly branch) finished without
            // throwing. If extraction throws, the archive stays on disk.
            Program.AddLog(Current.Method, "Deleted: " + srcZipPath);
        });
    }

    #endregion

    /// <summary>
    /// ログイン後最初に呼び出す初期化処理
    /// </summary>
    public static void InitAfterLogin()
    {
        //Zipファイル展開
        ExtractExeZipFiles();

        //ファイル削除
        DeleteBridavelFilesIfDisabled();
    }
}
