/*
 * Extension helpers that call the web service. DownloadQualityExcel gets the quality file's server
 * path, asks the user where to save it, downloads it into QualityDataSaveDir, copies it to the
 * chosen path and then deletes the downloaded copy. SearchQualityDataExists checks many keys'
 * result paths with a single call.
 */
using Ionic.Zip;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.Valvario.TORDAVEX;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Work;
using System;
using System.Collections.Generic;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Serialization;

namespace Ralvero.VALVARIO.KMV
{
	/// <summary>WebServiceを使う拡張メソッド</summary>
	static class WebServiceMixin
	{
		/// <summary>Web Serverから品質データのExcelファイルをDownloadする
		/// <para>保存ダイアログを表示して保存する</para>
		/// </summary>
		/// <param name="owner">トーストを表示するフォーム</param>
		/// <param name="mcId">機械ID</param>
		/// <param name="beginDate">開始日</param>
		/// <returns>保存した場合true,それ以外false</returns>
		public static bool DownloadQualityExcel(Form owner, string mcId, DateTime beginDate)
		{
			try
			{
				// If no path is found, the value stays empty, and the check below then shows the
				// not-found message.
				string qualityDataPath = ""; // サーバ上のパス

				Skin.Progress(ResStr(1), () => qualityDataPath = CutResultFile.GetQualityDataPath(mcId, beginDate)); // 品質データのパスを取得

				if (qualityDataPath.IsNullOrEmpty())
				{
					MsgBox.Show(ResStr(2), ResStr(3)); // ないみたいです/情報
					return false;
				}

				// 保存ダイアログを表示する
				var savePath = KmSaveFileDialog.ShowAndOpen((Control)Program.MainForm, "xlsx"
					, Program.DocPath + "/" + Path.GetFileName(qualityDataPath));

				if (savePath.IsNullOrEmpty())
				{
					return false; // キャンセルされました
				}

				Skin.Progress(ResStr(4), () =>
				{
					// The result Path of the first entry is combined with QualityDataSaveDir to
					// find the downloaded file.
					var fileInfoList = Program.Service.ReadFiles(
						new List<string> { qualityDataPath }, Program.QualityDataSaveDir
						, false);

					// Excelファイルにアクセスして
					var excelSavePath = Path.Combine(Program.QualityDataSaveDir, fileInfoList.FirstOrDefault().Path);

					Directory.CreateDirectory(Path.GetDirectoryName(savePath)); // 保存ファイルのフォルダがなければつくり

					// An existing file at the chosen path is replaced.
					File.Copy(excelSavePath, savePath, overwrite: true); // Excelファイルを保存先ににコピー
					File.Delete(excelSavePath); // 元のExcelファイルを削除する
				});

				Toast.Show(owner, ResStr(5));
				return true;
			}
			catch (Exception ex)
			{
				// An exception from the lookup, the dialog, the download or the copy ends up here,
				// and the method returns false.
				Program.SetErr(ex);
				Toast.Show(owner, ResStr(6)); // 記録データのダンロードにしっぱしました/エラー
				return false;
			}
		}

		static string ResStr(int no)
		{
			return Program.ResStr.Get("WebServiceMixin", no);
		}

		public static Dictionary<QualityDataKey, bool> SearchQualityDataExists(this WebService s, List<QualityDataKey> keys)
		{
			// Several keys can share one root path, so each path is sent to the service only once.
			var pathList = keys.Select(x => x.ToResultRootPath()).Distinct().ToList();
			var exists = s.ExistsQualityDatas(pathList);

			// Distinct stops ToDictionary from throwing on duplicate keys. Keys that share a root
			// path get the same bool.
			return keys.Distinct().ToDictionary(x => x, x => exists[x.ToResultRootPath()]);
		}
	}
}
