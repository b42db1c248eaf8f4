/*
 * Shows the machines a user picks in a grid, with a menu bar for machine selection, Excel export,
 * column settings and shortcut-file output, and a context menu of per-machine actions opened by
 * double-clicking a row. A selection goes through DrawMcInfos, which rebuilds VisibleInfos,
 * fetches target operation rates and this- and last-month process-end counts in the background,
 * and redraws twice. Draw sorts a copy of VisibleInfos off the UI thread and hands it to the grid
 * on the UI thread. VisibleInfos is the shared state: selection and disabling replace it, while
 * refresh and welder edits change its entries in place. Menu actions send updates through
 * Program.Service and then redraw or re-read the machine list.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.EdgeDevices;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.KMLib.ToolRelated;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.Forms;
using GalleVio;
using OfficeOpenXml;

using MachineInfoKey = GalleVio.MachineInfoKey;
using Resources = Ralvero.VALVARIO.KMV.Properties.Resources;
using Utils = Ralvero.Common.Utils;
using ServiceArgses = GalleVio.ServiceArgses;

namespace Ralvero.VALVARIO.KMV.Controls
{
	public partial class McInfoView : UserControl
	{
		/// <summary>
		/// In design mode the constructor stops right after building the controls, so no resource
		/// strings or program services are used inside the designer. Otherwise the Excel button
		/// starts disabled and stays so until the first Draw completes.
		/// </summary>
		public McInfoView()
		{
			InitializeComponent();
			if (Program.IsDesignMode) return;

			ControlMixIn.ChangeFont(this);
			Gui.Init(this);

			Text = ResStrForm(2);
			btnOutpuExcel.Enabled = false;
			Initialized = false;
			VisibleInfos = new List<MachineInfoView.VisibleData>();

			btnOutpuExcel.Text = ResStrForm(20);
			btnMcSelect.Text = ResStrForm(22);
			btnClmSelect.Text = ResStrForm(72);
		}

		/// <summary>
		/// When true, the selection dialog may pick any machine, and the context menu gains the
		/// rename, disable, delete-request, PC removal and disposal entries.
		/// </summary>
		public bool ForAdmin { get; set; }

		/// <summary>
		/// Set to true only inside Draw's UI-thread callback, after the grid has been filled at
		/// least once.
		/// </summary>
		public bool Initialized { get; private set; }

		/// <summary>
		/// One entry per row shown. The grid is always fed a sorted copy, so this list keeps the
		/// order in which it was built.
		/// </summary>
		private List<MachineInfoView.VisibleData> VisibleInfos { get; set; }

		/// <summary>
		/// Supplies the machine list and the set of machine ids with full access, which gates most
		/// menu entries.
		/// </summary>
		McInfoViews.McInfoSeq Seq { get; } = new McInfoViews.McInfoSeq();

		/// <summary>
		/// Overwrites each shown entry's key in place with the matching machine from the database,
		/// matched by McId. Database machines that are not shown are ignored, and shown entries
		/// missing from the database keep their old data.
		/// </summary>
		private void McRefresh()
		{
			foreach (MachineInfoKey item in McListFromDb())
			{
				VisibleInfos.FirstOrDefault(x => item.McId.Equals(x.InfoKey.McId))?.InfoKey.CopyFrom(item);
			}

			Draw();
		}

		public void SetClmVisible(List<string> visibleClmNames)
		{
			infoCtrl.SetClmVisible(visibleClmNames);
		}

		private void btnMcSelect_Click(object sender, EventArgs e)
		{
			// Admins pass a predicate that accepts every machine. Others pass null, which leaves
			// selectability to SelectItems.
			Func<IMachineInfoLite,bool> selectableFunc = ForAdmin ? (_ => true) : (Func<IMachineInfoLite, bool>)null;
			// The keys shown now go in as an argument, and the result replaces the whole view
			// through DrawMcInfos.
			List<MachineInfoKey> selectInfos = MachineInfoMixIn.SelectItems(McListFromDb(), this,
				VisibleInfos.Select(x => x.InfoKey).ToList(), false, int.MaxValue, true, selectableFunc);
			DrawMcInfos(selectInfos);
		}

		/// <summary>
		/// 選択稼働情報一覧を描画する
		/// </summary>
		/// <param name="selectInfos"></param>
		private void DrawMcInfos(List<MachineInfoKey> selectInfos)
		{
			// 設備Idリスト作成
			var ids = selectInfos.Select(x => x.McId).ToList();

			// An empty selection returns inside the progress callback, so VisibleInfos and the
			// grid keep their previous contents.
			Skin.Progress(ResStrForm(71), () =>
			{
				if (selectInfos.Count <= 0) return;

				// 目標稼働率などは連続で_dbを触ると後続でDBエラーとなるので別スレで取得する
				var getMcTargetOperationRatesTask =Skin.Async(() => GetMcTargetOperationRates(ids));

				// 当月加工終了回数
				var thisMonthProcessEndCountTask = Skin.Async(() => GetProcessEndCount(ids, false));

				// 前月加工終了回数: after this month's (Mono's service client fails one of two first calls of an operation at once)
				var lastMonthProcessEndCountTask = thisMonthProcessEndCountTask.ContinueWith(_ => GetProcessEndCount(ids, true));

				// This blocks until the rates arrive. On a maker server or on error the dictionary
				// is empty, so no row gets a target rate.
				var mcTargetOperationRates = getMcTargetOperationRatesTask.Result;

				// 稼働情報一覧データリストを作成する

				infoCtrl.DgvResizeFromDatas(selectInfos); // 先にデータリストのサイズを調整しておかないと、Visibleのオン/オフ時にExceptionエラー
				
				// A fresh VisibleData per machine, with an empty backup list. ShowMenu fills that
				// list again each time the menu opens.
				VisibleInfos = selectInfos
					.Select(x => new MachineInfoView.VisibleData()
					{
						InfoKey = x,
						BackupDatas = new List<ServerFileInfo>(),
					})
					.ToList();

				foreach (var visibleData in VisibleInfos)
				{
					var mcId = visibleData.InfoKey.McId;
					// Machines absent from the dictionary keep the default TargetOperationRate.
					if (mcTargetOperationRates.ContainsKey(mcId))
					{
						visibleData.TargetOperationRate = mcTargetOperationRates[mcId];
					}
				}

				// The first draw shows rows with target rates but before process-end counts exist,
				// so the grid appears without waiting for the count calls.
				Draw();

				// Not awaited: the counts fill in later and trigger a second Draw, while the
				// progress callback goes on without waiting.
				Skin.Async(() =>
				{
					var thisMonthProcessEndCount = thisMonthProcessEndCountTask.Result;
					var lastMonthProcessEndCount = lastMonthProcessEndCountTask.Result;
					// A copy: the first Draw may be sorting VisibleInfos on its own thread meanwhile.
					foreach (var visibleData in VisibleInfos.ToList())
					{
						var mcId = visibleData.InfoKey.McId;
						// FirstOrDefault with ?. leaves the count null when the server returned no
						// item for this machine.
						visibleData.ThisMonthProcessEndCount = 
							thisMonthProcessEndCount.FirstOrDefault(x => x.McId == mcId)?.Count;
						visibleData.LastMonthProcessEndCount =
							lastMonthProcessEndCount.FirstOrDefault(x => x.McId == mcId)?.Count;
					}
					Draw();
				});
			});
			
		}

		/// <summary>
		/// mcIdsのサーバにおける該当月の加工終了回数を取得
		/// </summary>
		/// <param name="mcIds"></param>
		/// <param name="isLastMonth"></param>
		/// <returns></returns>
		private List<ServiceArgses.GetProcessEndCountResultItem> GetProcessEndCount(List<string> mcIds, bool isLastMonth)
		{
			// If now falls in month M, the range runs from the 1st of M to the 1st of M+1. With
			// isLastMonth it shifts back to the 1st of M-1 through the 1st of M, and AddMonths
			// carries January back into December of the previous year.
			var now = DateTime.Now;
			var args = new ServiceArgses.GetProcessEndCountArgs();
			args.McIds = mcIds;
			args.BeginDate = new DateTime(now.Year, now.Month, 1);
			if (isLastMonth) args.BeginDate = args.BeginDate.AddMonths(-1);
			args.EndDate = args.BeginDate.AddMonths(1);
			return Program.Service.GetProcessEndCount(args).Items;
		}

		/// <summary>
		/// サーバーから目標稼働率を辞書型で取得
		/// <see cref="MachineInfoKey"/>
		/// </summary>
		/// <param name="mcIds"></param>
		private Dictionary<string, double> GetMcTargetOperationRates(List<string> mcIds)
		{
			try
			{
				// Maker servers get no target rates at all, without a server call.
				if (Program.Service.ServerInfo.IsMaker) return new Dictionary<string, double>();
				return Program.Service.GetMcTargetOperationRates(mcIds);
			}
			catch (Exception e)
			{
				// The error is recorded and an empty dictionary is returned, so one failed call
				// leaves the rate column empty rather than stopping the draw.
				Program.SetErr(e);
				return new Dictionary<string, double>();
			}
		}
		
		public bool WriteWorksheet(ExcelWorksheet sheet)
		{
			return infoCtrl.WriteWorksheet(sheet);
		}

		private void btnOutpuExcel_Click(object sender, EventArgs e)
		{
			infoCtrl.OutPutExcel();
		}

		/// <summary>
		/// 現在表示は列のリスト
		/// </summary>
		public List<string> VisibleClmNames => infoCtrl.DgvVisibleColumnList.Select(x => x.Name).ToList();

		/// <summary>
		/// 選択している設備ID一覧
		/// </summary>
		public List<string> SelectedMcIds => VisibleInfos?.Select(x => x.InfoKey.McId).ToList() ?? new List<string>();

		/// <summary>
		/// セルをクリックした時の動作
		/// </summary>
		/// <param name="dgv"></param>
		/// <param name="e"></param>
		private void CellClickAction(DataGridView dgv, DataGridViewCellMouseEventArgs e)
		{
			// This only guards against header clicks (RowIndex -1) and out-of-range indices. The
			// data itself comes from CurrentRow's tag, not from e.RowIndex.
			if (e.RowIndex >= 0 && dgv.Rows.Count > e.RowIndex)
			{
				var data = dgv.CurrentRow.TagOrDefault<MachineInfoView.VisibleData>();
				ShowMenu(data);
			}
		}

		/// <summary>
		/// 設備ID表示用のQRコードを生成
		/// </summary>
		/// <param name="mcInfo"></param>
		private void CreateMcIdQrCode(MachineInfoKey mcInfo)
		{
			// The user picks png or jpeg. A null or empty path means the dialog was cancelled and
			// nothing is drawn.
			var path = KmSaveFileDialog.ShowAndOpen(this, new[] {"png", "jpeg"}, Program.DocPath + "/McQrCode");
			if (path.IsNullOrEmpty()) return;
			
			// The canvas is 3600x1800 with its center at (1800, 900). The 900-wide QR code is
			// placed at x = 1800 - 450 = 1350 and y = 0, so it is centered horizontally at the
			// top.
			Size barcodeSize = new Size(900, 900);
			Size writeSize = new Size(3600, 1800);
			Bitmap bitmap = new Bitmap(writeSize.Width, writeSize.Height);
			Graphics gra = Graphics.FromImage(bitmap);
			
			// 設備ID（上部バーコード）
			var dnb = new DotNetBarcode(DotNetBarcode.Types.QRCode);
			dnb.QRSetECCRate = DotNetBarcode.QRECCRates.High;	    // 誤り復元率
			dnb.QRSetTextType = DotNetBarcode.QRTextTypes.UTF8;	    // テキストタイプ
			dnb.QRSetVersion = DotNetBarcode.QRVersions.Version10;	// version10 = 30文字 （英数字大文字、英数字小文字と記号、数字の場合は異なる）
			Point barcodeCenter = new Point(writeSize.Width / 2, writeSize.Height / 2);
			// The machine id is encoded with a fixed "%%" prefix.
			dnb.QRWriteBar("%%" + mcInfo.McId, barcodeCenter.X - barcodeSize.Width / 2, 0, 20, gra);
			
			// 稼働情報テキスト（設備IDバーコード下部）
			var text = new[]{mcInfo.Company, mcInfo.Factory, mcInfo.Building, mcInfo.LineName, mcInfo.Name}.JoinStr(",");
			var mcInfoFont = new Font("Arial", 40);
			Size mcInfoSize = mcInfoFont.PreferredSize(text);
			// The joined machine text is centered under the QR code, 50 pixels below its nominal
			// 900-pixel height.
			Point writePoint = new Point(barcodeCenter.X - mcInfoSize.Width / 2, barcodeSize.Height + 50);
			gra.DrawString(text, mcInfoFont, Brushes.Black, writePoint);
			
			// 以下は下部に記載する各種バーコード
			var barcodeTexts = new BarcodeText();
			
			// 1行目
			var texts = new List<string> {barcodeTexts.GetStart(), barcodeTexts.GetExit(), barcodeTexts.GetResetAll()};
			// Positioners get four codes in row 1 and move ResetAll to row 2. Other types get
			// three codes in row 1 and nothing in row 2.
			if (mcInfo.MajorType.IsIotPositioner())
			{
				texts = new List<string> {barcodeTexts.GetStart(), barcodeTexts.GetPause(), barcodeTexts.GetResume(),barcodeTexts.GetExit()};
			}
			// Row 1 starts 150 pixels below the text. Row 2 starts 400 pixels lower, which leaves
			// 200 pixels between the 200-pixel-high codes.
			DrawBarcodes(gra, texts, barcodeCenter.X, barcodeSize.Height + mcInfoSize.Height + 150);

			// 2行目
			texts = new List<string>();
			if (mcInfo.MajorType.IsIotPositioner())
			{
				texts = new List<string> {barcodeTexts.GetResetAll()};
			}
			// For non-positioner types this list is empty, and DrawBarcodes returns without
			// drawing.
			DrawBarcodes(gra, texts, barcodeCenter.X, barcodeSize.Height + mcInfoSize.Height + 550);
			
			// 画像に書き込む
			bitmap.Save(path, ImageFormatMixIn.FromPath(path));
			// The bitmap is saved with the format chosen from the path's extension before the
			// drawing objects are released.
			mcInfoFont.Dispose();
			gra.Dispose();
			bitmap.Dispose();
			Toast.Show(ResStrForm(60));
		}

		/// <summary>
		/// stackする方向 : 真ん中
		/// タグの上の端 : top
		/// </summary>
		/// <param name="gra"></param>
		/// <param name="texts"></param>
		/// <param name="centerX">stackする方向の中央位置</param>
		/// <param name="top">QRコードの上の端のy</param>
		private void DrawBarcodes(Graphics gra, List<string> texts, int centerX, int top)
		{
			// Null or empty input draws nothing, which is how the optional second row is skipped.
			if (texts.IsNullOrEmpty()) return;

			var dnb = new DotNetBarcode(DotNetBarcode.Types.Code128C)
			{
				// Font設定
				FontName = "Arial",
				FontSize = 30,
			};
			Size codeSize = new Size(500, 200);
			int gapWidth = 400;
			
			// 文字が連なった時、バー幅連なった幅
			int width = codeSize.Width * texts.Count + gapWidth * (texts.Count - 1);
			// The row is centered on centerX. For three codes: width = 500*3 + 400*2 = 2300, so
			// the first starts at 1800 - 1150 = 650. For four codes: width = 3200, first at 200,
			// last ending at 3400.
			Point writePoint = new Point(centerX - width / 2, top);

			foreach (var text in texts)
			{
				dnb.WriteBar(text, writePoint.X, writePoint.Y, codeSize.Width, codeSize.Height, gra);
				// Each code advances by its width plus the gap, 900 pixels per step.
				writePoint.X += codeSize.Width + gapWidth;
			}
		}

		/// <summary>
		/// グラフの表示(横線での折れ線グラフ)
		/// </summary>
		/// <param name="mcInfo"></param>
		private void DisplayTimeChart(MachineInfo mcInfo)
		{
			// The global load-result config is copied so that the machine and date changes below
			// do not touch Program.Config.
			var config = new LoadResult();
			config.Config.CopyFrom(Program.Config.LoadResultConfig);

			config.Config.TargetMc = mcInfo;
			// The chart covers a window from six days before now up to now, drawn as a range
			// graph.
			config.Config.BeginDate = DateTime.Now.AddDays(-6);
			config.Config.EndDate = DateTime.Now;
			config.Config.GraphType = GalleVio.LoadViews.LoadGraphType.Range;
			LoadResultForms.LoadResultFormSeq.ShowAndDraw(config);
		}

		/// <summary>
		/// 画面描画処理
		/// </summary>
		private void Draw()
		{
			// VisibleInfos may be empty, for example on Load, in which case an empty grid is drawn
			// and the Excel button still becomes enabled.
			if (Program.IsDesignMode) return;

			Skin.Async(() =>
			{
				// The sort runs on a background thread, and only the grid update is marshalled to
				// the UI thread. A copy of VisibleInfos is sorted, so the row order follows the
				// machine-key ordering, not the selection order.
				var infos = VisibleInfos.ToList();
				infos.Sort((x, y) => MachineInfoKey.GetSortComparison(false).Invoke(x.InfoKey, y.InfoKey));
				// Invoke blocks this background thread until the grid update finishes on the UI
				// thread.
				this.Invoke(new Action(() =>
				{
					infoCtrl.DrawDataGrid(infos);
					btnOutpuExcel.Enabled = true;
					Initialized = true;
				}));
			});
		}

		/// <summary>
		/// 設備ピンの位置編集
		/// </summary>
		/// <param name="mcInfo"></param>
		private void EditMcPinPosition(MachineInfo mcInfo)
		{
			// The form is shown modeless and owned by this control.
			var frm = new McPositionEditSeq(mcInfo, 10);
			frm.Show(this);
		}

		/// <summary>
		/// 設備データバックアップファイルの取得
		/// </summary>
		/// <param name="mciId"></param>
		/// <param name="backupDatas"></param>
		private void GetBackupData(string mciId, List<ServerFileInfo> backupDatas)
		{
			// 新しい順に並び変えておく
			backupDatas.Sort((x, y) => string.Compare(PathToOneLevelDir(y.Path), PathToOneLevelDir(x.Path),StringComparison.Ordinal));

			// Sorting by parent directory name in descending ordinal order, before Distinct keeps
			// first occurrences, gives the selection list in that same descending order.
			var selectableItems = backupDatas.Select(x => DirToSelectionStr(PathToOneLevelDir(x.Path))).Distinct().ToList();
			
			var frm = new KmListSelectForm<string>();
			frm.MultiSelect = true;
			frm.Values = selectableItems;
			frm.ValueNameSelector = x => x;
			frm.Message = ResStrForm(57);
			// Any result other than OK cancels the download.
			if (frm.ShowDialogAndDispose(this).IsNotOk())
			{
				return;
			}

			var saveDir = Utils.SelectFolder2(this, Program.DocPath);
			if (saveDir.IsNullOrEmpty()) return;

			Skin.Progress(ResStrForm(58), () =>
			{
				// Each chosen label maps back to every backup file whose parent directory yields
				// that label, so one choice can fetch several files.
				var selectDate = frm.GetSelectedValues();
				var selectedItems =
					backupDatas.Where(x => selectDate.Contains(DirToSelectionStr(PathToOneLevelDir(x.Path)))).ToList();
				Program.Service.ReadBackupFiles(mciId, selectedItems.ToList(x => x.Path), saveDir.ToDir());
			});

			// The completion toast is shown on the parent form.
			Toast.Show(this.ParentForm, ResStrForm(59));
		}

		private void MachineInfoViewCtrl_Load(object sender, EventArgs e)
		{
			if (Program.IsDesignMode) return;
			// The grid must be initialized before the first Draw. Double-clicks on cells are
			// routed to the context menu from here on.
			infoCtrl.DgvInit();
			infoCtrl.CellDoubleClickAction = CellClickAction;
			Draw();
		}

		/// <summary>
		/// DBから設備情報リストを取得する
		/// 権限によっては、データが隠ぺいされているため利権がないデータは除外する。
		/// </summary>
		/// <returns></returns>
		public List<MachineInfoKey> McListFromDb()
		{
			// Each call fetches the list anew through Seq. Callers here use it for selection,
			// refresh and id filtering.
			return Seq.GetMcInfos();
		}
		
		/// <summary>
		/// ディレクトリパスを一個上に遡ったディレクトリ名を取得
		/// </summary>
		/// <param name="path"></param>
		/// <returns></returns>
		private string PathToOneLevelDir(string path)
		{
			// Example: for a/b/file.dat, GetDirectoryName gives a/b and GetFileName then gives b,
			// the name of the file's own directory.
			return Path.GetFileName(Path.GetDirectoryName(path));
		}

		/// <summary>
		/// 選択フォームで表示する名称
		/// </summary>
		/// <param name="dir"></param>
		/// <returns></returns>
		private static string DirToSelectionStr(string dir)
		{
			// 6 : YYMMDD
			if (dir.Length == 6)
				return dir.Insert(4, "/"); // YYMM/DD

			// 8 : YYYYMMDD
			if (dir.Length == 8)
				return dir.Insert(6, "/").Insert(4, "/"); // YYYY/MM/DD

			// Any other length is shown unchanged. For six characters, such as 123456, a slash
			// goes after index 4: 1234/56. For eight characters, inserting at 6 before inserting
			// at 4 keeps the second position unshifted: 12345678 becomes 123456/78, then
			// 1234/56/78.
			return dir;
		}
		
		/// <summary>
		/// These three helpers read the same resource store, each from a different section name, so
		/// equal numbers in different helpers are different strings.
		/// </summary>
		private static string ResStrForm(int no)
		{
			return Program.ResStr.Get("MachineInfoViewForm", no);
		}

		private static string ResStrMenu(int no)
		{
			return Program.ResStr.Get("MachineInfoMenuForm", no);
		}
		
		private static string ResStr(int no)
		{
			return Program.ResStr.Get("MachineInfoViewCtrl", no);
		}

		private void RunRemoteDesktop(MachineInfo mcInfo)
		{
			var workStr = "";
			// Without a known PC name, mstsc starts with no arguments and the user picks the host.
			if (!mcInfo.RunningPcName.IsNullOrEmpty())
			{
				workStr = workStr + "/v:" + mcInfo.RunningPcName;
			}
			Process.Start("mstsc", workStr);
		}

		private void RunRemoteSupport(MachineInfo mcInfo)
		{
			// The request is sent and the message is shown right after the call returns.
			Program.Service.WakeUpRemoteSupportForMyMc(mcInfo.McId);
			MsgBox.Show(ResStr(10));
		}

		private void SaveToolExcel(MachineInfo mcInfo)
		{
			try
			{
				// The machine's tools must be read into the database manager first. On failure an
				// error box is shown and nothing is saved.
				if (!Program.DbManager.ReadTools(mcInfo.McId))
				{
					Program.ShowErrMsgBox(ResStrMenu(10), MsgBoxButtons.OK);
					return;
				}

				var docPath = Program.DocPath;

				// The default file name is Tools_ plus the current date in the documents folder,
				// with the xlsm extension.
				var toolPath = StringMixIn.FormatStr("{0}\\Tools_{1}.{2}",
					new object[] {docPath, DateTime.Now.ToYYMMDD(true), "xlsm"});

				var savePath = KmSaveFileDialog.ShowAndOpen(this.Parent, "xlsm", toolPath);
				if (savePath.IsNullOrEmpty()) return;

				var tools = new Tools();
				tools.AddDefaultPath();

				var editPath = Program.DbManager.EditedToolsPath(mcInfo.McId);
				if (!tools.Read(editPath))
				{
					Program.ShowErrMsgBox(ResStrMenu(21), MsgBoxButtons.OK);
					return;
				}

				var types = new List<string>();

				// Tool types are fetched only while connected. Offline the first path gets an
				// empty type list, and export still proceeds.
				if (Program.Service.IsConnected)
				{
					Skin.Progress(ResStrMenu(8), () =>
					{
						types = Program.Service.GetToolTypeList();
					});
				}
				
				tools.Paths[0].ToolTypes = types;

				var path = tools.GetPathTools(0);
				var excel = path.Excel(Program.DbManager.ToolInfos);
				excel.Export(savePath, mcInfo);

				Toast.Show(ResStrMenu(11));
			}
			catch (Exception e)
			{
				// Any failure along the way is recorded, and no success toast is shown.
				Program.SetErr(e);
			}
		}

		private void SaveTorqueImage(MachineInfo mcInfo)
		{
			// The torque chart is built from the axis data in the machine's logger config. If that
			// config cannot be read, only an error box appears.
			var (success, config) = Program.DbManager.ReadLoggerConfig(mcInfo.McId);
			if (success)
			{
				var frm = new AxisTorqueCharaForm(config.Mc.AxisCharas);
				frm.ShowDialogAndDispose();
			}
			else
			{
				Program.ShowErrMsgBox(ResStr(9));
			}
		}

		/// <summary>
		/// 無効接続（設備）に切り替え。
		/// </summary>
		/// <param name="mcInfo"></param>
		private void SetMcDisabled(MachineInfoKey mcInfo)
		{
			var message = string.Format(ResStrMenu(17), mcInfo.ToDisplayStringWithCountry(","));
			if (MsgBox.ShowTopMost(message, Program.Name, MsgBoxButtons.OKCancel,
					MessageBoxIcon.Warning)
				.IsNotOk()) return;

			// This changes the caller's key, the live data.InfoKey, before sending it, so the
			// shown entry is marked disabled as well.
			mcInfo.IsDisable = true;
			Program.Service.UpdateMcList(new List<MachineInfoKey>
				{mcInfo});
			// The machine is dropped from the view right away rather than re-read from the
			// database.
			VisibleInfos = VisibleInfos.Where(x => x.InfoKey.McId != mcInfo.McId).ToList();
			Toast.Show(string.Format(ResStrMenu(18), mcInfo.Name));
			Draw();
		}


		public void SetMenuParent(Control parent)
		{
			// Moves the menu bar into another container and makes it fill that container. The
			// grid, docked Fill, then takes the whole view.
			pnlMenu.Parent = parent;
			pnlMenu.Dock = DockStyle.Fill;
		}

		/// <summary>
		/// 右側（設定）に設けるメニュー表示
		/// </summary>
		/// <param name="data"></param>
		private void ShowMenu(MachineInfoView.VisibleData data)
		{
			var items = new List<KmSelectFormItem<Action>>();

			Skin.Progress(ResStr(8), () =>
			{
				// Actions work on this MachineInfo copy, except those given data or data.InfoKey,
				// which change the shown entry itself.
				var mcInfo = new MachineInfo();
				mcInfo.CopyFrom(data.InfoKey);
				var hasFullAccessFlag = Seq.FullAccessMcIds.Contains(mcInfo.McId);

				// The backup list is fetched on every menu open and stored on the row data, so it
				// stays current for the download action.
				var backupDatas = Program.Service.GetBackupDataList(new List<string> {mcInfo.McId});
				data.BackupDatas = backupDatas.ValueOrDefault(mcInfo.McId);

				// Full access, from Seq.FullAccessMcIds, gates every entry except backup download,
				// remote view and the install list.
				if (hasFullAccessFlag && mcInfo.TorquePresence)
				{
					items.Add(ResStrMenu(12), () => { SaveTorqueImage(mcInfo); }, Resources.ProductionVolume);
				}

				if (hasFullAccessFlag && mcInfo.ToolPresence)
				{
					items.Add(ResStrMenu(13), () => { SaveToolExcel(mcInfo); }, Resources.Excel);
				}

				if (hasFullAccessFlag && mcInfo.MajorType.LoggingSupport())
				{
					items.Add(ResStrMenu(14), () => { DisplayTimeChart(mcInfo); }, Resources.TimeChart);
				}

				if (hasFullAccessFlag && mcInfo.MajorType.LoggingSupport())
				{
					items.Add(ResStrForm(55), () => { EditMcPinPosition(mcInfo); }, KMLib.Properties.Resources.Pin);
				}

				// Remote desktop and remote support also need an internal connection, the current
				// master id as the machine's EditUser, and a type that has a logger.
				if (hasFullAccessFlag && Program.Service.IsInternalConnection && mcInfo.EditUser == Program.MasterId &&
				    !mcInfo.MajorType.IsNoLogger())
				{
					items.Add(ResStrMenu(15), () => { RunRemoteDesktop(mcInfo); }, Resources.RemoteDesktopt);

					items.Add(ResStr(11), () => { RunRemoteSupport(mcInfo); }, Resources.RemoteSupport);
				}

				if (data.BackupDatas.Count > 0)
				{
					items.Add(ResStrForm(56), () => { GetBackupData(mcInfo.McId, data.BackupDatas); },
						Resources.Download);
				}

				// 溶接ロボット
				if (hasFullAccessFlag && mcInfo.MajorType.IsWelderRobot())
				{
					items.Add(ResStrForm(70), () => { EditWelderInfo(data); },
						Resources.WeldingCondition);
				}

				if (mcInfo.IsRemoteEnabled)
				{
					items.Add(ResStrForm(73), () => { ShowRemote(mcInfo); },
						Resources.Remote);
				}

				// Admin entries are added only with full access, and all except rename also need
				// the machine to belong to the user's own company.
				if (hasFullAccessFlag && ForAdmin)
				{
					items.Add(ResStrMenu(19), () => { McNameEdit(mcInfo); }, Resources.Edit2);
					
					if (mcInfo.IsMyCompany)
					{
						items.Add(ResStrMenu(16), () => { SetMcDisabled(data.InfoKey); }, Resources.Disabled);
					}

					if (mcInfo.IsMyCompany)
					{
						items.Add(ResStrMenu(20), () => { McDeleteRequest(mcInfo); }, Resources.MachineDelete);
					}

					if (mcInfo.IsMyCompany && !mcInfo.MajorType.IsNoLogger())
					{
						items.Add(ResStr(1), () => { PcRemoval(mcInfo); }, Resources.ToOtherMachine);
					}

					if (mcInfo.IsMyCompany)
					{
						items.Add(ResStr(5), () => { DisposeMachine(mcInfo); }, Resources.MachineDisposal);
					}
				}

				if (hasFullAccessFlag)
				{
					items.Add(ResStrForm(61),
						() => { CreateMcIdQrCode(data.InfoKey); },
						Resources.QrCode);
				}

				// ロガー設定管理
				if (hasFullAccessFlag && Program.PluginMng.LoggerConfigManageSupport)
				{
					items.Add(ResStr(7), () => { ManageLoggerConfig(mcInfo.McId); }, Resources.LoggerConfig_Menu);
				}

				// インストール済みアプリ一覧
				items.Add(ResStr(12), () => { ShowInstallList(mcInfo); }, Resources.AppListMenuIcon);
			});
			
			// The menu is built from the items collected in the progress callback.
			if (items.IsNullOrEmpty()) return;

			var menu = new KmContextMenu(items);
			menu.ShowDropDown(true);
		}

		private void ShowInstallList(MachineInfo info)
		{
			DeviceInstallAppListSeq.Show(info.RunningPcName, info.McId);
		}

		private void McNameEdit(MachineInfo info)
		{
			var oldMcName = info.Name;
			var newMcName = oldMcName;
			if (InputBox.Show(ResStrForm(62), ResStrForm(63), ref newMcName).IsNotOk()) return;

			// An unchanged name ends here, without a confirmation dialog or a server call.
			if (oldMcName.Equals(newMcName)) return;

			if (MsgBox.Show(string.Format(ResStrForm(64), oldMcName, newMcName),
				    ResStrForm(65), MsgBoxButtons.OKCancel).IsNotOk()) return;

			// A fresh key copy carries the new name to the server. McRefresh then re-reads the
			// database so the shown rows pick up the rename.
			var mcInfo = new MachineInfoKey();
			mcInfo.CopyFrom(info);
			mcInfo.Name = newMcName;

			Program.Service.UpdateMcList(new List<MachineInfoKey>() {mcInfo});
			McRefresh();
			Toast.Show(ResStrForm(66));
		}

		private void McDeleteRequest(MachineInfo info)
		{
			var message = StringMixIn.FormatStr(ResStrForm(67), new object[] {info.ToDisplayStringWithCountry(",")});
			if (MsgBox.Show(message, ResStrForm(68), MsgBoxButtons.OKCancel,
				    MessageBoxIcon.Warning).IsNotOk()) return;

			// This only sends a delete request. The machine stays in VisibleInfos and in the grid.
			Program.Service.SendDeleteRequest(info.McId);

			Toast.Show(ParentForm, ResStrForm(69));
		}

		/// <summary>
		/// 設備（PC）を取外し済みで、保有者不在、未接続にする。
		/// </summary>
		/// <param name="info"></param>
		private void PcRemoval(MachineInfo info)
		{
			var ret = MsgBox.ShowTopMost(StringMixIn.FormatStr(ResStr(2), new object[] {info.ToDisplayStringWithCountry(",")}),
				Program.Name, MsgBoxButtons.OKCancel, MessageBoxIcon.Warning);
			if (ret.IsNotOk()) return;

			var mcInfo = new MachineInfoKey();
			mcInfo.CopyFrom(info);

			// Marks the PC as removed as of now, and McRefresh pulls the updated record into the
			// view.
			mcInfo.PcRemovalDate = DateTimeOffset.Now;

			Program.Service.UpdateMcList(new List<MachineInfoKey>() {mcInfo});

			McRefresh();

			Toast.Show(ResStr(3));
		}

		/// <summary>
		/// 設備（製造装置）を廃棄済みにする。
		/// </summary>
		/// <param name="info"></param>
		private void DisposeMachine(MachineInfo info)
		{
			var ret = MsgBox.ShowTopMost(StringMixIn.FormatStr(ResStr(4), new object[] {info.ToDisplayStringWithCountry(",")}),
				Program.Name, MsgBoxButtons.OKCancel, MessageBoxIcon.Warning);
			if (ret.IsNotOk()) return;

			var mcInfo = new MachineInfoKey();
			mcInfo.CopyFrom(info);

			// Both dates get the same timestamp through chained assignment, so disposal also
			// implies PC removal.
			mcInfo.PcRemovalDate = mcInfo.MachineDisposalDate = DateTimeOffset.Now;

			Program.Service.UpdateMcList(new List<MachineInfoKey>() {mcInfo});

			McRefresh();

			Toast.Show(ResStr(6));
		}

		/// <summary>
		/// 溶接ロボット情報を編集
		/// </summary>
		private void EditWelderInfo(MachineInfoView.VisibleData data)
		{
			var frm = new WelderInfoEditForm();
			// The form edits a copy. Only a result other than cancel copies the changes back into
			// the shown entry's key.
			frm.Config.CopyFrom(data.InfoKey);
			if (frm.ShowDialogAndDispose(this).IsCancel())
			{
				return;
			}

			data.InfoKey.CopyFrom(frm.Config);

			// サーバに送信
			Program.Service.UpdateWelderInfo(data.InfoKey);
			Draw();
		}

		/// <summary>
		/// リモートを表示する
		/// </summary>
		/// <param name="mcInfo"></param>
		private void ShowRemote(MachineInfo mcInfo)
		{
			Remotes.RemoteView.Show(mcInfo.McId);
		}

		/// <summary>
		/// ロガー設定管理表示
		/// </summary>
		/// <param name="mcId"></param>
		private void ManageLoggerConfig(string mcId)
		{
			Program.PluginMng.ShowLoggerConfigManage(mcId);
		}

		/// <summary>
		/// 表示列選択ボタンクリック時処理
		/// </summary>
		private void btnClmSelect_Click(object sender, EventArgs e)
		{
			infoCtrl.ShowClmSelectForm();
		}

		public void DrawMcInfos(List<string> mcIds)
		{
			// Null or empty ids leave the current view unchanged.
			if (mcIds.IsNullOrEmpty()) return;

			Skin.Async(() =>
			{
				// The work is posted back to the UI thread, where the control is disabled while
				// the machine list is read and drawing starts.
				this.BeginInvoke(new Action(() =>
				{
					this.Enabled = false;
					try
					{
						// The database order is kept, and requested ids with no matching machine
						// are dropped.
						List<MachineInfoKey> targetMcs = McListFromDb().Where(x => mcIds.Contains(x.McId)).ToList();
						DrawMcInfos(targetMcs);
					}
					finally
					{
						this.Enabled = true;
					}
				}));
			});
		}

		private void outputShortcutFileCtrl_OutputShortcut(object sender, EventArgs e)
		{
			// The share config holds the ids shown now, or an empty list if none. A false result
			// shows a generic error box.
			var task = ShareFileMngLib.OutputShareConfig(new MachineInfoShareConfig() {McIds = SelectedMcIds});
			if (!task)
			{
				Program.ShowErrMsgBox();
			}
		}
	}
}
