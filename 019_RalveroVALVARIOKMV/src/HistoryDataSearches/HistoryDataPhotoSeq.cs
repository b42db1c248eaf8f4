/*
 * Fetches photo files and judge-reason files from Program.Service and lets the user save them,
 * open them or pack them into a zip. DownloadPhotoFile and ShowPhoto both go through GetPhotoFile,
 * which runs the request under a progress dialog and raises an error when the photo is missing.
 * ExportPhotoFiles calls ExportPhotoFile for each selected row inside one cancelable progress,
 * skipping missing photos. Every file name the service returns is resolved through GetPathInside
 * before anything is written. ShowPhoto writes into the Photo folder under App.TempDir, and
 * ExportPhotoFiles stages its downloads in a timestamped subfolder there.
 */
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMV.DataSources;
using GalleVio.ServiceArgses;
using OfficeOpenXml;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMV.HistoryDataSearches;

internal static class HistoryDataPhotoSeq {
    /// <summary>
    /// Runs once, before the first use of any member, and calls Clear on TempDir before ShowPhoto
    /// writes into it.
    /// </summary>
    static HistoryDataPhotoSeq() {
        DirectoryInfo dir = TempDir;
        dir.Clear();
    }


    /// <summary>
    /// フォトファイルのダウンロード
    /// </summary>
    public static void DownloadPhotoFile(bool isDriveRecorder, PhotoColumns condition) {
        GetPhotoFileResult result = GetPhotoFile(isDriveRecorder, condition);
        // The extension without its dot is the save dialog's only filter; for example, photo.jpg
        // gives jpg.
        string ext = Path.GetExtension(result.FileName).Trim('.');
        string initFile = App.DocPath + @"\" + result.FileName;
        string? filePath = KmSaveFileDialog.ShowAndOpen(Program.MainForm, [ext], initFile);
        // A blank path means the dialog was dismissed, so nothing is written.
        if (filePath.IsNullOrWhiteSpace()) return;
        StringMixIn.ToFile(filePath).WriteAllBytes(result.Bytes);
        Toast.Show(ResStr(3));
    }
    /// <summary>
    /// フォトファイルの取得
    /// </summary>
    private static GetPhotoFileResult GetPhotoFile(bool isDriveRecorder, PhotoColumns condition) {
        // A null condition cancels through Program.ThrowCancel rather than failing on
        // condition.McId below.
        if (condition is null) Program.ThrowCancel();
        GetPhotoFileResult result = Skin.Progress(ResStr(1), () => {
            var args = new GetPhotoFileArgs() {
                McId = condition.McId,
                PhotoId = condition.Id,
                IsDriveRecorder = isDriveRecorder,
            };
            return Program.Service.GetPhotoFile(args);
        });
        // Exist false means the service has no file for this photo, so the caller gets an error
        // instead of an empty download.
        if (result.Exist.Not()) Program.ThrowException(ResStr(2));
        return result;
    }
    /// <summary>
    /// 選択中のフォトをエクスポートする
    /// </summary>
    public static void ExportPhotoFiles(IList<PhotoColumns> conditions) {
        // An empty selection shows a message and returns before any dialog opens or any temp
        // folder is created.
        if (conditions.Any().Not()) {
            MsgBox.Show(ResStr(4), ResStr(5));
            return;
        }
        var today = DateTime.Now;
        // The same timestamp names both the suggested zip and the staging folder, so exports in
        // different seconds use different folders.
        string now = today.ToYYYYMMDD(true) + "_" + today.ToHHMMSS(true);
        string ext = "zip";
        string initFile = ResStr(6).FormatStr(App.DocPath, now, ext);
        string? filePath = KmSaveFileDialog.ShowAndOpen(Program.MainForm, [ext], initFile);
        if (filePath.IsNullOrWhiteSpace())
            return;

        // This is the staging folder, and the finally block deletes it on success, cancel or
        // error.
        string tempDir = Path.Combine(App.TempDir, "Photo", now);
        try {
            string dlg = ResStr(7);
            Skin.CancelableProgress(dlg, progress => {
                Directory.CreateDirectory(tempDir);
                foreach (var (condition, index) in conditions.AndIndex()) {
                    progress.Message = $"{dlg}{index + 1}/{conditions.Count}";
                    // Cancellation is checked before each download, so a cancel takes effect
                    // between files rather than mid-request. The OperationCanceledException is
                    // caught below.
                    ThrowIfCancel(progress.CancellationPending);
                    ExportPhotoFile(condition, false, tempDir);
                    // A drive-recorder row exports a second file, fetched with IsDriveRecorder
                    // true, into the same folder.
                    if (condition.IsDriveRecorder) {
                        ThrowIfCancel(progress.CancellationPending);

                        ExportPhotoFile(condition, true, tempDir);
                    }
                }
                progress.Message = ResStr(8);
                // An existing target is removed first, so the archive is built from scratch.
                if (File.Exists(filePath)) File.Delete(filePath);
                using (var zip = new Ionic.Zip.ZipFile()) {
                    // Entry names that need it are encoded as Shift-JIS.
                    zip.AlternateEncoding = SJis.Encoding;
                    zip.AlternateEncodingUsage = Ionic.Zip.ZipOption.AsNecessary;
                    // Any zip error throws, and the general catch below reports it.
                    zip.ZipErrorAction = Ionic.Zip.ZipErrorAction.Throw;
                    zip.AddDirectory(tempDir);
                    zip.Save(filePath);
                }
            });
            Toast.Show(ResStr(9));
        } catch (OperationCanceledException) {
            MsgBox.Show(ResStr(10));
        } catch (Exception ex) {
            MsgBox.Show(ResStr(11).FormatStr(ex.Message), ResStr(12));
        } finally {
            Directory.Delete(tempDir, true);
        }
    }
    /// <summary>
    /// フォトファイルを開く
    /// </summary>
    public static void ShowPhoto(bool isDriveRecorder, PhotoColumns condition) {
        GetPhotoFileResult result = GetPhotoFile(isDriveRecorder, condition);
        // GetPathInside keeps the service's file name inside TempDir, and the path goes through
        // ToUniqueName before the folder is created and the bytes are written.
        FileInfo file = new FileInfo(GetPathInside(TempDir.FullName, result.FileName)).ToUniqueName();
        file.Directory?.Create();
        file.WriteAllBytes(result.Bytes);
        Process.Start(file.FullName);
    }

    /// <summary>
    /// Unlike GetPhotoFile, this shows no progress and ignores a missing photo, so one absent file
    /// does not stop a whole export.
    /// </summary>
    private static void ExportPhotoFile(PhotoColumns condition, bool IsDriveRecorder, string dir) {
        var args = new GetPhotoFileArgs() {
            McId = condition.McId,
            PhotoId = condition.Id,
            IsDriveRecorder = IsDriveRecorder,
        };
        GetPhotoFileResult result = Program.Service.GetPhotoFile(args);
        if (result.Exist) File.WriteAllBytes(GetPathInside(dir, result.FileName), result.Bytes);
    }

    /// <summary>
    /// Resolves fileName under baseDir and throws if the result leaves it. Example: baseDir C:\T
    /// with ..\a.jpg resolves to C:\a.jpg, which lacks the prefix C:\T\, so it throws; sub\a.jpg
    /// gives C:\T\sub\a.jpg and passes. The trailing separator stops C:\T2\a.jpg from matching
    /// C:\T.
    /// </summary>
    private static string GetPathInside(string baseDir, string fileName) {
        string basePath = Path.GetFullPath(baseDir);
        string fullPath = Path.GetFullPath(Path.Combine(basePath, fileName));
        string prefix = basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) ? basePath : basePath + Path.DirectorySeparatorChar;
        if (!fullPath.StartsWith(prefix, StringComparison.OrdinalIgnoreCase))
            throw new InvalidDataException("Invalid file name: " + fileName);
        return fullPath;
    }

    private static void ThrowIfCancel(bool cancellationPending) {
        if (cancellationPending) throw new OperationCanceledException();
    }

    /// <summary>
    /// 選択中の判断理由ファイルをダウンロードする
    /// </summary>
    public static void DownloadJudgeFiles(PhotoColumns condition) {
        if (condition is null) Program.ThrowCancel();
        GetImageJudgeFilesResult result = Skin.Progress(ResStr(1), () => {
            var args = new GetImageJudgeFilesArgs() {
                McId = condition.McId,
                PhotoId = condition.Id,
            };
            return Program.Service.GetImageJudgeFiles(args);
        });
        // A null or empty item list is an error, and it is checked before the folder picker opens.
        if (result.Items.IsNullOrEmpty()) Program.ThrowException(ResStr(2));
        // The picker starts at Program.DocPath, and dismissing it cancels through
        // IfNullThenCancel.
        DirectoryInfo dir = StringMixIn.ToDir(Program.DocPath).SelectDir(Program.MainForm).IfNullThenCancel();
        foreach (GetImageJudgeFilesResultItem item in result.Items) {
            // Item names may contain subfolders, so each file's directory is created first; a name
            // that resolves outside the chosen folder throws.
            FileInfo file = new FileInfo(GetPathInside(dir.FullName, item.FileName));
            file.Directory?.Create();
            file.WriteAllBytes(item.Bytes);
        }
        Toast.Show(ResStr(3));
    }

    private static DirectoryInfo TempDir {
        get {
            return StringMixIn.ToDir(App.TempDir).GetDirectory("Photo");
        }
    }
    /// <summary>
    /// Looks up message number no in the HistoryDataPhotoSeq resource section.
    /// </summary>
    private static string ResStr(int no) {
        return Program.ResStr.Get("HistoryDataPhotoSeq", no);
    }
}
